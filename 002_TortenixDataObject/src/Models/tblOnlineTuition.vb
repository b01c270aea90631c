' Holds one online tuition record as a change-tracked, serialisable entity: applicant contact
' details, four consent flags, direct-debit details, a status, and nullable Guid keys that point
' to a billing type, an invoice, a debtor and a remission, plus a collection of tuition lines.
' Every scalar setter skips equal values, passes the old value to the ChangeTracker, then raises
' PropertyChanged through OnPropertyChanged, which moves the tracked state to Modified. Navigation
' setters hand off to the Fixup methods, which keep the parent's tblOnlineTuitions collection, the
' matching foreign-key scalar and the original-value log consistent. While a deserialisation is
' running, IsDeserializing suppresses all fixup work, and OnDeserializedMethod switches tracking
' on once the graph is rebuilt.
Imports System.Runtime.Serialization
Imports System.IO
Imports System.Collections.Generic
Imports System.Collections.Specialized
Imports System.ComponentModel

Namespace Models

''' <summary>
''' IsReference:=True makes DataContractSerializer write a shared object once and refer back to it,
''' which the two-way links between this entity, its parents and its lines need to survive a round
''' trip; the KnownType list names the related entity types the serializer may meet in that graph.
''' </summary>
<Serializable()>
<DataContract(IsReference:=True)>
<KnownType(GetType(tblBillingType))>
<KnownType(GetType(tblDLInvoice))>
<KnownType(GetType(tblOnlineTuitionLine))>
<KnownType(GetType(tblDebtor))>
<KnownType(GetType(tblRemission))>
Public Class tblOnlineTuition
    Implements IObjectWithChangeTracker, INotifyPropertyChanged

#Region "Primitive Properties"

    ''' <summary>
    ''' Primary key, also returned by EntityKey; unlike the other scalars it is never passed to
    ''' RecordOriginalValue, and its change is guarded instead of logged.
    ''' </summary>
    <DataMember()>
    Public Overloads Property OnlineTuitionID() As System.Guid
        Get
            Return _onlineTuitionID
        End Get
        Set(ByVal value As System.Guid)
            ' Object.Equals boxes both sides and compares Guids by value, so assigning the same
            ' key again does nothing and raises no event.
            If Not Object.Equals(_onlineTuitionID, value) Then
                ' Key changes are allowed only while tracking is off or the entity is still Added;
                ' for example, a tracked entity in the Unchanged or Modified state throws here
                ' before the field is touched.
                If (ChangeTracker.ChangeTrackingEnabled) AndAlso (ChangeTracker.State <> ObjectState.Added) Then
                    Throw New InvalidOperationException("The property '" + "OnlineTuitionID" + "' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If
                _onlineTuitionID = value
                OnPropertyChanged("OnlineTuitionID")
            End If
        End Set
    End Property
    Private _onlineTuitionID As System.Guid

    <DataMember()>
    Public Overloads Property PaymentAuthorisation() As System.String
        Get
            Return _paymentAuthorisation
        End Get
        Set(ByVal value As System.String)
            If Not Object.Equals(_paymentAuthorisation, value) Then
                ' The old value is handed to the tracker before the field is overwritten;
                ' reversing these two lines would log the new value as the original.
                ChangeTracker.RecordOriginalValue("PaymentAuthorisation", _paymentAuthorisation)
                _paymentAuthorisation = value
                OnPropertyChanged("PaymentAuthorisation")
            End If
        End Set
    End Property
    Private _paymentAuthorisation As System.String

    <DataMember()>
    Public Overloads Property TransID() As System.Nullable(Of System.Guid)
        Get
            Return _transID
        End Get
        Set(ByVal value As System.Nullable(Of System.Guid))
            ' Nullable values compare by content here, so setting Nothing over Nothing, or the
            ' same Guid again, is a no-op.
            If Not Object.Equals(_transID, value) Then
                ChangeTracker.RecordOriginalValue("TransID", _transID)
                ' Skipped during deserialisation because the invoice reference and this key arrive
                ' in no fixed order, and the reference must not be dropped before the graph is
                ' complete.
                If Not IsDeserializing Then
                    If Me.tblDLInvoice IsNot Nothing Then
                        ' A loaded invoice whose TransID no longer matches the new key is
                        ' detached. Trace: old key A with invoice A attached, new value B.
                        ' Clearing the reference runs FixuptblDLInvoice, which sets TransID to
                        ' Nothing through this same setter. That nested call records and raises
                        ' once. The outer call then stores B, so PropertyChanged fires twice.
                        If Not Object.Equals(Me.tblDLInvoice.TransID, value) Then
                            Me.tblDLInvoice = Nothing
                        End If
                    End If
                End If
                _transID = value
                OnPropertyChanged("TransID")
            End If
        End Set
    End Property
    Private _transID As System.Nullable(Of System.Guid)

    <DataMember()>
    Public Overloads Property Consent1() As System.Boolean
        Get
            Return _consent1
        End Get
        Set(ByVal value As System.Boolean)
            If Not Object.Equals(_consent1, value) Then
                ChangeTracker.RecordOriginalValue("Consent1", _consent1)
                _consent1 = value
                OnPropertyChanged("Consent1")
            End If
        End Set
    End Property
    Private _consent1 As System.Boolean

    <DataMember()>
    Public Overloads Property Consent2() As System.Boolean
        Get
            Return _consent2
        End Get
        Set(ByVal value As System.Boolean)
            If Not Object.Equals(_consent2, value) Then
                ChangeTracker.RecordOriginalValue("Consent2", _consent2)
                _consent2 = value
                OnPropertyChanged("Consent2")
            End If
        End Set
    End Property
    Private _consent2 As System.Boolean

    <DataMember()>
    Public Overloads Property Consent3() As System.Boolean
        Get
            Return _consent3
        End Get
        Set(ByVal value As System.Boolean)
            If Not Object.Equals(_consent3, value) Then
                ChangeTracker.RecordOriginalValue("Consent3", _consent3)
                _consent3 = value
                OnPropertyChanged("Consent3")
            End If
        End Set
    End Property
    Private _consent3 As System.Boolean

    <DataMember()>
    Public Overloads Property Consent4() As System.Boolean
        Get
            Return _consent4
        End Get
        Set(ByVal value As System.Boolean)
            If Not Object.Equals(_consent4, value) Then
                ChangeTracker.RecordOriginalValue("Consent4", _consent4)
                _consent4 = value
                OnPropertyChanged("Consent4")
            End If
        End Set
    End Property
    Private _consent4 As System.Boolean

    <DataMember()>
    Public Overloads Property Debtor() As System.Nullable(Of System.Guid)
        Get
            Return _debtor
        End Get
        Set(ByVal value As System.Nullable(Of System.Guid))
            ' Same rule as TransID, applied against the loaded debtor's Debtor key, so a
            ' mismatching tblDebtor is dropped and only the new scalar remains.
            If Not Object.Equals(_debtor, value) Then
                ChangeTracker.RecordOriginalValue("Debtor", _debtor)
                If Not IsDeserializing Then
                    If Me.tblDebtor IsNot Nothing Then
                        If Not Object.Equals(Me.tblDebtor.Debtor, value) Then
                            Me.tblDebtor = Nothing
                        End If
                    End If
                End If
                _debtor = value
                OnPropertyChanged("Debtor")
            End If
        End Set
    End Property
    Private _debtor As System.Nullable(Of System.Guid)

    <DataMember()>
    Public Overloads Property PaymentID() As System.Nullable(Of System.Guid)
        Get
            Return _paymentID
        End Get
        Set(ByVal value As System.Nullable(Of System.Guid))
            ' Plain key with no navigation property; GetParentEntityType returns Nothing for it,
            ' so no parent type is resolved from it.
            If Not Object.Equals(_paymentID, value) Then
                ChangeTracker.RecordOriginalValue("PaymentID", _paymentID)
                _paymentID = value
                OnPropertyChanged("PaymentID")
            End If
        End Set
    End Property
    Private _paymentID As System.Nullable(Of System.Guid)

    <DataMember()>
    Public Overloads Property Status() As System.String
        Get
            Return _status
        End Get
        Set(ByVal value As System.String)
            If Not Object.Equals(_status, value) Then
                ChangeTracker.RecordOriginalValue("Status", _status)
                _status = value
                OnPropertyChanged("Status")
            End If
        End Set
    End Property
    Private _status As System.String

    <DataMember()>
    Public Overloads Property BillingType() As System.Nullable(Of System.Guid)
        Get
            Return _billingType
        End Get
        Set(ByVal value As System.Nullable(Of System.Guid))
            ' Keeps the scalar key and tblBillingType in agreement: a loaded billing type whose
            ' BillingType differs from the new value is cleared before the value is stored.
            If Not Object.Equals(_billingType, value) Then
                ChangeTracker.RecordOriginalValue("BillingType", _billingType)
                If Not IsDeserializing Then
                    If Me.tblBillingType IsNot Nothing Then
                        If Not Object.Equals(Me.tblBillingType.BillingType, value) Then
                            Me.tblBillingType = Nothing
                        End If
                    End If
                End If
                _billingType = value
                OnPropertyChanged("BillingType")
            End If
        End Set
    End Property
    Private _billingType As System.Nullable(Of System.Guid)

    <DataMember()>
    Public Overloads Property Remission() As System.Nullable(Of System.Guid)
        Get
            Return _remission
        End Get
        Set(ByVal value As System.Nullable(Of System.Guid))
            ' Same pairing for the remission; note that FixuptblRemission itself writes this
            ' property, and because the values then match, the reference it just set is kept.
            If Not Object.Equals(_remission, value) Then
                ChangeTracker.RecordOriginalValue("Remission", _remission)
                If Not IsDeserializing Then
                    If Me.tblRemission IsNot Nothing Then
                        If Not Object.Equals(Me.tblRemission.Remission, value) Then
                            Me.tblRemission = Nothing
                        End If
                    End If
                End If
                _remission = value
                OnPropertyChanged("Remission")
            End If
        End Set
    End Property
    Private _remission As System.Nullable(Of System.Guid)

    <DataMember()>
    Public Overloads Property PayByDD() As System.Boolean
        Get
            Return _payByDD
        End Get
        Set(ByVal value As System.Boolean)
            If Not Object.Equals(_payByDD, value) Then
                ChangeTracker.RecordOriginalValue("PayByDD", _payByDD)
                _payByDD = value
                OnPropertyChanged("PayByDD")
            End If
        End Set
    End Property
    Private _payByDD As System.Boolean

    <DataMember()>
    Public Overloads Property DDFormRequired() As System.Boolean
        Get
            Return _dDFormRequired
        End Get
        Set(ByVal value As System.Boolean)
            If Not Object.Equals(_dDFormRequired, value) Then
                ChangeTracker.RecordOriginalValue("DDFormRequired", _dDFormRequired)
                _dDFormRequired = value
                OnPropertyChanged("DDFormRequired")
            End If
        End Set
    End Property
    Private _dDFormRequired As System.Boolean

    <DataMember()>
    Public Overloads Property DDFormPostedDate() As System.Nullable(Of System.DateTime)
        Get
            Return _dDFormPostedDate
        End Get
        Set(ByVal value As System.Nullable(Of System.DateTime))
            ' Boxed empty Nullable values compare as equal, so clearing an already empty date
            ' raises nothing.
            If Not Object.Equals(_dDFormPostedDate, value) Then
                ChangeTracker.RecordOriginalValue("DDFormPostedDate", _dDFormPostedDate)
                _dDFormPostedDate = value
                OnPropertyChanged("DDFormPostedDate")
            End If
        End Set
    End Property
    Private _dDFormPostedDate As System.Nullable(Of System.DateTime)

    <DataMember()>
    Public Overloads Property Title() As System.String
        Get
            Return _title
        End Get
        Set(ByVal value As System.String)
            If Not Object.Equals(_title, value) Then
                ChangeTracker.RecordOriginalValue("Title", _title)
                _title = value
                OnPropertyChanged("Title")
            End If
        End Set
    End Property
    Private _title As System.String

    <DataMember()>
    Public Overloads Property FirstName() As System.String
        Get
            Return _firstName
        End Get
        Set(ByVal value As System.String)
            If Not Object.Equals(_firstName, value) Then
                ChangeTracker.RecordOriginalValue("FirstName", _firstName)
                _firstName = value
                OnPropertyChanged("FirstName")
            End If
        End Set
    End Property
    Private _firstName As System.String

    <DataMember()>
    Public Overloads Property LastName() As System.String
        Get
            Return _lastName
        End Get
        Set(ByVal value As System.String)
            If Not Object.Equals(_lastName, value) Then
                ChangeTracker.RecordOriginalValue("LastName", _lastName)
                _lastName = value
                OnPropertyChanged("LastName")
            End If
        End Set
    End Property
    Private _lastName As System.String

    <DataMember()>
    Public Overloads Property Email() As System.String
        Get
            Return _email
        End Get
        Set(ByVal value As System.String)
            If Not Object.Equals(_email, value) Then
                ChangeTracker.RecordOriginalValue("Email", _email)
                _email = value
                OnPropertyChanged("Email")
            End If
        End Set
    End Property
    Private _email As System.String

    <DataMember()>
    Public Overloads Property LandLine1() As System.String
        Get
            Return _landLine1
        End Get
        Set(ByVal value As System.String)
            If Not Object.Equals(_landLine1, value) Then
                ChangeTracker.RecordOriginalValue("LandLine1", _landLine1)
                _landLine1 = value
                OnPropertyChanged("LandLine1")
            End If
        End Set
    End Property
    Private _landLine1 As System.String

    <DataMember()>
    Public Overloads Property Mobile1() As System.String
        Get
            Return _mobile1
        End Get
        Set(ByVal value As System.String)
            If Not Object.Equals(_mobile1, value) Then
                ChangeTracker.RecordOriginalValue("Mobile1", _mobile1)
                _mobile1 = value
                OnPropertyChanged("Mobile1")
            End If
        End Set
    End Property
    Private _mobile1 As System.String

    <DataMember()>
    Public Overloads Property AddressLine1() As System.String
        Get
            Return _addressLine1
        End Get
        Set(ByVal value As System.String)
            If Not Object.Equals(_addressLine1, value) Then
                ChangeTracker.RecordOriginalValue("AddressLine1", _addressLine1)
                _addressLine1 = value
                OnPropertyChanged("AddressLine1")
            End If
        End Set
    End Property
    Private _addressLine1 As System.String

    <DataMember()>
    Public Overloads Property AddressLine2() As System.String
        Get
            Return _addressLine2
        End Get
        Set(ByVal value As System.String)
            If Not Object.Equals(_addressLine2, value) Then
                ChangeTracker.RecordOriginalValue("AddressLine2", _addressLine2)
                _addressLine2 = value
                OnPropertyChanged("AddressLine2")
            End If
        End Set
    End Property
    Private _addressLine2 As System.String

    <DataMember()>
    Public Overloads Property Town() As System.String
        Get
            Return _town
        End Get
        Set(ByVal value As System.String)
            If Not Object.Equals(_town, value) Then
                ChangeTracker.RecordOriginalValue("Town", _town)
                _town = value
                OnPropertyChanged("Town")
            End If
        End Set
    End Property
    Private _town As System.String

    <DataMember()>
    Public Overloads Property County() As System.String
        Get
            Return _county
        End Get
        Set(ByVal value As System.String)
            If Not Object.Equals(_county, value) Then
                ChangeTracker.RecordOriginalValue("County", _county)
                _county = value
                OnPropertyChanged("County")
            End If
        End Set
    End Property
    Private _county As System.String

    <DataMember()>
    Public Overloads Property PostCode() As System.String
        Get
            Return _postCode
        End Get
        Set(ByVal value As System.String)
            If Not Object.Equals(_postCode, value) Then
                ChangeTracker.RecordOriginalValue("PostCode", _postCode)
                _postCode = value
                OnPropertyChanged("PostCode")
            End If
        End Set
    End Property
    Private _postCode As System.String

    <DataMember()>
    Public Overloads Property Country() As System.String
        Get
            Return _country
        End Get
        Set(ByVal value As System.String)
            If Not Object.Equals(_country, value) Then
                ChangeTracker.RecordOriginalValue("Country", _country)
                _country = value
                OnPropertyChanged("Country")
            End If
        End Set
    End Property
    Private _country As System.String

    <DataMember()>
    Public Overloads Property DDSortCode() As System.String
        Get
            Return _dDSortCode
        End Get
        Set(ByVal value As System.String)
            If Not Object.Equals(_dDSortCode, value) Then
                ChangeTracker.RecordOriginalValue("DDSortCode", _dDSortCode)
                _dDSortCode = value
                OnPropertyChanged("DDSortCode")
            End If
        End Set
    End Property
    Private _dDSortCode As System.String

    <DataMember()>
    Public Overloads Property DDAccountNo() As System.String
        Get
            Return _dDAccountNo
        End Get
        Set(ByVal value As System.String)
            If Not Object.Equals(_dDAccountNo, value) Then
                ChangeTracker.RecordOriginalValue("DDAccountNo", _dDAccountNo)
                _dDAccountNo = value
                OnPropertyChanged("DDAccountNo")
            End If
        End Set
    End Property
    Private _dDAccountNo As System.String

    <DataMember()>
    Public Overloads Property DDAccountName() As System.String
        Get
            Return _dDAccountName
        End Get
        Set(ByVal value As System.String)
            If Not Object.Equals(_dDAccountName, value) Then
                ChangeTracker.RecordOriginalValue("DDAccountName", _dDAccountName)
                _dDAccountName = value
                OnPropertyChanged("DDAccountName")
            End If
        End Set
    End Property
    Private _dDAccountName As System.String

    <DataMember()>
    Public Overloads Property ApplicationDate() As System.Nullable(Of System.DateTime)
        Get
            Return _applicationDate
        End Get
        Set(ByVal value As System.Nullable(Of System.DateTime))
            If Not Object.Equals(_applicationDate, value) Then
                ChangeTracker.RecordOriginalValue("ApplicationDate", _applicationDate)
                _applicationDate = value
                OnPropertyChanged("ApplicationDate")
            End If
        End Set
    End Property
    Private _applicationDate As System.Nullable(Of System.DateTime)

#End Region

#Region "Navigation Properties"

    ''' <summary>
    ''' Reference to the parent billing type; its setter compares by reference, not by key, so
    ''' swapping in a different object with the same BillingType still runs the fixup.
    ''' </summary>
    <DataMember()>
    Public Overloads Property tblBillingType() As tblBillingType
        Get
            Return _tblBillingType
        End Get
        Set(ByVal value As tblBillingType)
            If (Not (Object.ReferenceEquals(_tblBillingType, value))) Then
                ' The previous parent is captured before assignment so the fixup can remove this
                ' entity from that parent's tblOnlineTuitions.
                Dim previousValue as tblBillingType = Me._tblBillingType
                _tblBillingType = value
                ' skipKeys is False, so clearing the reference also clears the BillingType key
                ' inside the fixup.
                FixuptblBillingType(previousValue, False)
                ' Navigation changes raise PropertyChanged without touching the object state; any
                ' state change comes from the key setter the fixup calls.
                OnNavigationPropertyChanged("tblBillingType")
            End If
        End Set
    End Property
    Private _tblBillingType As tblBillingType

    <DataMember()>
    Public Overloads Property tblDLInvoice() As tblDLInvoice
        Get
            Return _tblDLInvoice
        End Get
        Set(ByVal value As tblDLInvoice)
            If (Not (Object.ReferenceEquals(_tblDLInvoice, value))) Then
                Dim previousValue as tblDLInvoice = Me._tblDLInvoice
                _tblDLInvoice = value
                ' FixuptblDLInvoice runs after the field is assigned, because it reads
                ' Me.tblDLInvoice as the new parent.
                FixuptblDLInvoice(previousValue, False)
                OnNavigationPropertyChanged("tblDLInvoice")
            End If
        End Set
    End Property
    Private _tblDLInvoice As tblDLInvoice

    ''' <summary>
    ''' Child collection of tuition lines, created lazily so the getter never returns Nothing.
    ''' </summary>
    <DataMember()>
    Public Overloads Property tblOnlineTuitionLines() As TrackableCollection(Of tblOnlineTuitionLine)
        Get
            If _tblOnlineTuitionLines Is Nothing Then
                _tblOnlineTuitionLines = New TrackableCollection(Of tblOnlineTuitionLine)()
                ' Hooking CollectionChanged is what links each added or removed line back to this
                ' entity; a collection created without this handler would never set the lines'
                ' back-reference.
                AddHandler _tblOnlineTuitionLines.CollectionChanged, AddressOf FixuptblOnlineTuitionLines
            End If
            Return _tblOnlineTuitionLines
        End Get
        Set(ByVal value As TrackableCollection(Of tblOnlineTuitionLine))
            If Not Object.ReferenceEquals(_tblOnlineTuitionLines, value) Then
                ' Replacing the whole collection is refused while tracking is on, since the swap
                ' itself is not logged and the tracker's record of additions and removals would be
                ' lost.
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                ' The handler is moved from the old collection to the new one so only the current
                ' collection drives fixup; lines already inside a newly assigned collection are
                ' not fixed up, because no CollectionChanged fires for them.
                If _tblOnlineTuitionLines IsNot Nothing Then
                    RemoveHandler _tblOnlineTuitionLines.CollectionChanged, AddressOf FixuptblOnlineTuitionLines
                End If
                _tblOnlineTuitionLines = value
                If _tblOnlineTuitionLines IsNot Nothing Then
                    AddHandler _tblOnlineTuitionLines.CollectionChanged, AddressOf FixuptblOnlineTuitionLines
                End If
                OnNavigationPropertyChanged("tblOnlineTuitionLines")
            End If
        End Set
    End Property
    Private _tblOnlineTuitionLines As TrackableCollection(Of tblOnlineTuitionLine)

    <DataMember()>
    Public Overloads Property tblDebtor() As tblDebtor
        Get
            Return _tblDebtor
        End Get
        Set(ByVal value As tblDebtor)
            If (Not (Object.ReferenceEquals(_tblDebtor, value))) Then
                Dim previousValue as tblDebtor = Me._tblDebtor
                _tblDebtor = value
                ' Called with the old debtor so this entity leaves that debtor's collection before
                ' joining the new one.
                FixuptblDebtor(previousValue, False)
                OnNavigationPropertyChanged("tblDebtor")
            End If
        End Set
    End Property
    Private _tblDebtor As tblDebtor

    <DataMember()>
    Public Overloads Property tblRemission() As tblRemission
        Get
            Return _tblRemission
        End Get
        Set(ByVal value As tblRemission)
            If (Not (Object.ReferenceEquals(_tblRemission, value))) Then
                Dim previousValue as tblRemission = Me._tblRemission
                _tblRemission = value
                ' Same ordering as the other references: assign, fix up links and keys, then
                ' notify.
                FixuptblRemission(previousValue, False)
                OnNavigationPropertyChanged("tblRemission")
            End If
        End Set
    End Property
    Private _tblRemission As tblRemission

#End Region

#Region "ChangeTracking"

    ''' <summary>
    ''' Central hook for scalar changes. Added and Deleted states are kept as they are, so a new row
    ''' is not downgraded to Modified and a deleted row is not revived; for example, Unchanged
    ''' becomes Modified.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
        If (ChangeTracker.State <> ObjectState.Added _
                    AndAlso ChangeTracker.State <> ObjectState.Deleted) Then
            ChangeTracker.State = ObjectState.Modified
        End If
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Raises the event only; navigation changes leave ObjectState alone.
    ''' </summary>
    Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Declared Private, so listeners subscribe through the INotifyPropertyChanged interface rather
    ''' than through the class.
    ''' </summary>
    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Created on first read, so every code path that touches ChangeTracker, including the setters
    ''' called from the constructor, gets a tracker with the state-change handler attached.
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
            ' Swapping trackers moves the ObjectStateChanging subscription, so only the active
            ' tracker can trigger ClearNavigationProperties.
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
    ''' NonSerialized affects formatters that serialise fields; DataContractSerializer still carries
    ''' the tracker through the DataMember property above.
    ''' </summary>
    <NonSerialized()>
    Private _changeTracker As ObjectChangeTracker

    ''' <summary>
    ''' On a change to Deleted, every relationship is cleared, which removes this entity from its
    ''' parents' collections and nulls its foreign keys through the fixup methods.
    ''' </summary>
    Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
        If (e.NewState = ObjectState.Deleted) Then
            ClearNavigationProperties()
        End If
    End Sub

#End Region

#Region "Methods"
    ''' <summary>
    ''' Reads the field directly, so the key is returned without going through the property.
    ''' </summary>
    Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
        Return _onlineTuitionID
    End Function

    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        Return "Online Tuition"
    End Function

    ''' <summary>
    ''' Builds a new list on each call with 30 scalar names in declaration order; the key
    ''' OnlineTuitionID and all navigation properties are left out.
    ''' </summary>
    Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        Dim propertyList As New List(Of String)
        propertyList.Add("PaymentAuthorisation")
        propertyList.Add("TransID")
        propertyList.Add("Consent1")
        propertyList.Add("Consent2")
        propertyList.Add("Consent3")
        propertyList.Add("Consent4")
        propertyList.Add("Debtor")
        propertyList.Add("PaymentID")
        propertyList.Add("Status")
        propertyList.Add("BillingType")
        propertyList.Add("Remission")
        propertyList.Add("PayByDD")
        propertyList.Add("DDFormRequired")
        propertyList.Add("DDFormPostedDate")
        propertyList.Add("Title")
        propertyList.Add("FirstName")
        propertyList.Add("LastName")
        propertyList.Add("Email")
        propertyList.Add("LandLine1")
        propertyList.Add("Mobile1")
        propertyList.Add("AddressLine1")
        propertyList.Add("AddressLine2")
        propertyList.Add("Town")
        propertyList.Add("County")
        propertyList.Add("PostCode")
        propertyList.Add("Country")
        propertyList.Add("DDSortCode")
        propertyList.Add("DDAccountNo")
        propertyList.Add("DDAccountName")
        propertyList.Add("ApplicationDate")
        Return propertyList
    End Function

    ''' <summary>
    ''' Maps a foreign-key property name to its parent type. Names are lower-cased first, so
    ''' "BillingType" and "billingtype" both return tblBillingType; a Nothing argument fails on
    ''' ToLower.
    ''' </summary>
    Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
        Select Case ForeignKeyPropertyName.ToLower
            Case "billingtype"
                Return GetType(tblBillingType)
            Case "transid"
                Return GetType(tblDLInvoice)
            Case "debtor"
                Return GetType(tblDebtor)
            Case "remission"
                Return GetType(tblRemission)
            ' Any other name, PaymentID included, yields Nothing, and callers must handle that.
            Case Else
                Return Nothing
        End Select
    End Function

    ''' <summary>
    ''' Fixed plural name used through the IObjectWithChangeTracker interface.
    ''' </summary>
    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return "tblOnlineTuitions"
    End Function

    ''' <summary>
    ''' Only tblOnlineTuitionLine is accepted, and only as that exact runtime type, because Select
    ''' Case compares Type objects, so a subclass falls to Case Else and returns False.
    ''' </summary>
    Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
        Dim EntityType = Entity.GetType
        Select Case EntityType
            Case GetType(tblOnlineTuitionLine)
                ' Adding goes through the collection, so FixuptblOnlineTuitionLines sets the
                ' line's back-reference and logs the addition when tracking is on.
                tblOnlineTuitionLines.Add(Entity)
                Return True
            Case Else
                Return False
        End Select
    End Function

    Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
        Dim EntityType = Entity.GetType
        Select Case EntityType
            Case GetType(tblOnlineTuitionLine)
                ' Removal also runs through the collection handler, which clears the line's
                ' back-reference only if it still points here.
                tblOnlineTuitionLines.Remove(Entity)
                Return True
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' Makes a deep copy by serialising to memory and reading it back. Every DataMember is copied,
    ''' including the tracker and any reachable parents and lines, so the whole connected graph is
    ''' duplicated. The copy has its tracking switched on by OnDeserializedMethod.
    ''' </summary>
    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
        Dim serializer = New DataContractSerializer(GetType(tblOnlineTuition))
        Using ms As MemoryStream = New MemoryStream
            serializer.WriteObject(ms, Me)
            ' The stream must be rewound after writing, or ReadObject would start at the end and
            ' find no data.
            ms.Position = 0
            Return DirectCast(serializer.ReadObject(ms), tblOnlineTuition)
        End Using
    End Function
#End Region

    ''' <summary>
    ''' Every field is set through its property, so each assignment passes the equality check and
    ''' the change-tracking path. Nullable and Boolean assignments equal the defaults and are
    ''' skipped, while the string assignments replace Nothing and do raise PropertyChanged.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        ' The key is assigned while the tracker is new; the key guard throws only if tracking is
        ' already enabled and the state is not Added.
        Me.OnlineTuitionID = Guid.NewGuid
        Me.PaymentAuthorisation = ""
        Me.TransID = CType(Nothing, System.Nullable(Of Guid))
        Me.Consent1 = False
        Me.Consent2 = False
        Me.Consent3 = False
        Me.Consent4 = False
        Me.Debtor = CType(Nothing, System.Nullable(Of Guid))
        Me.PaymentID = CType(Nothing, System.Nullable(Of Guid))
        Me.Status = ""
        Me.BillingType = CType(Nothing, System.Nullable(Of Guid))
        Me.Remission = CType(Nothing, System.Nullable(Of Guid))
        Me.PayByDD = False
        Me.DDFormRequired = False
        Me.DDFormPostedDate = CType(Nothing, System.Nullable(Of DateTime))
        Me.Title = ""
        Me.FirstName = ""
        Me.LastName = ""
        Me.Email = ""
        Me.LandLine1 = ""
        Me.Mobile1 = ""
        Me.AddressLine1 = ""
        Me.AddressLine2 = ""
        Me.Town = ""
        Me.County = ""
        Me.PostCode = ""
        Me.Country = ""
        Me.DDSortCode = ""
        Me.DDAccountNo = ""
        Me.DDAccountName = ""
        Me.ApplicationDate = CType(Nothing, System.Nullable(Of DateTime))
    End Sub

#Region "Extensions"

    ''' <summary>
    ''' Readable by subclasses but settable only here, so only the two serialisation callbacks can
    ''' change it.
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

    ''' <summary>
    ''' Runs before any member is populated, so every setter and fixup called by the serializer sees
    ''' the flag and skips relationship work.
    ''' </summary>
    <OnDeserializing()> _
    Public Sub OnDeserializingMethod(context As StreamingContext)
        IsDeserializing = True
    End Sub

    ''' <summary>
    ''' Runs after the whole object is filled. Turning tracking on here means a deserialised or
    ''' cloned entity is immediately tracked, so its key can no longer change unless the state is
    ''' Added.
    ''' </summary>
    <OnDeserialized()> _
    Public Sub OnDeserializedMethod(context As StreamingContext)
        IsDeserializing = False
        ChangeTracker.ChangeTrackingEnabled = True
    End Sub

    ''' <summary>
    ''' Each reference set to Nothing goes through its setter and fixup, leaving the parent's
    ''' collection and nulling the key. The lines are detached only if the collection's Clear lists
    ''' them in OldItems, since FixuptblOnlineTuitionLines reads nothing else.
    ''' </summary>
    Protected Overridable Sub ClearNavigationProperties()
        Me.tblBillingType = Nothing
        Me.tblDLInvoice = Nothing
        Me.tblOnlineTuitionLines.Clear()
        Me.tblDebtor = Nothing
        Me.tblRemission = Nothing
    End Sub
#End Region

#Region "Association Fixup"

    ''' <summary>
    ''' Keeps both ends of the billing-type link and the BillingType key consistent after
    ''' tblBillingType changes; previousValue is the parent that was replaced.
    ''' </summary>
    Private Sub FixuptblBillingType(previousValue As tblBillingType, _
                Optional skipKeys As Boolean = False)

        ' During deserialisation the serializer restores collections and keys itself, so no fixup
        ' runs.
        If IsDeserializing Then
            Return
        End If

        ' The Contains check leaves a previous parent untouched if it no longer lists this entity.
        If Not previousValue Is Nothing Then
            If previousValue.tblOnlineTuitions.Contains(Me) Then
                previousValue.tblOnlineTuitions.Remove(Me)
            End If
        End If

        If Not (Me.tblBillingType Is Nothing) Then
            ' Guards against adding this entity to the parent's collection twice.
            If Not Me.tblBillingType.tblOnlineTuitions.Contains(Me) Then
                Me.tblBillingType.tblOnlineTuitions.Add(Me)
            End If

            ' The key is copied from the parent. The BillingType setter then finds the parent's
            ' key equal to the value and keeps the reference.
            Me.BillingType = Me.tblBillingType.BillingType
        ElseIf Not skipKeys Then
            ' Callers in this class always pass skipKeys as False, so clearing the reference
            ' always clears the key as well.
            Me.BillingType = Nothing
        End If

        If Me.ChangeTracker.ChangeTrackingEnabled Then

            ' Undoes a round trip. Trace: parent A replaced by B records A as original; setting A
            ' back finds the stored A is the current reference and removes the entry, so the
            ' relationship no longer counts as changed.
            If Me.ChangeTracker.OriginalValues.ContainsKey("tblBillingType") AndAlso (Me.ChangeTracker.OriginalValues("tblBillingType") Is Me.tblBillingType) Then
                Me.ChangeTracker.OriginalValues.Remove("tblBillingType")
            Else
                Me.ChangeTracker.RecordOriginalValue("tblBillingType", previousValue)
            End If

            ' A newly attached parent that is not yet tracked has StartTracking called, so changes
            ' on both ends are recorded.
            If Me.tblBillingType IsNot Nothing AndAlso Not Me.tblBillingType.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblBillingType.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same link maintenance for the invoice, keyed by TransID.
    ''' </summary>
    Private Sub FixuptblDLInvoice(previousValue As tblDLInvoice, _
                Optional skipKeys As Boolean = False)

        If IsDeserializing Then
            Return
        End If

        If Not previousValue Is Nothing Then
            If previousValue.tblOnlineTuitions.Contains(Me) Then
                previousValue.tblOnlineTuitions.Remove(Me)
            End If
        End If

        If Not (Me.tblDLInvoice Is Nothing) Then
            If Not Me.tblDLInvoice.tblOnlineTuitions.Contains(Me) Then
                Me.tblDLInvoice.tblOnlineTuitions.Add(Me)
            End If

            ' Copying TransID from the attached invoice makes the TransID setter see matching
            ' values, so the invoice reference survives the write.
            Me.TransID = Me.tblDLInvoice.TransID
        ElseIf Not skipKeys Then
            Me.TransID = Nothing
        End If

        If Me.ChangeTracker.ChangeTrackingEnabled Then

            ' Restoring the original invoice reference removes its original-value entry, as for
            ' the billing type.
            If Me.ChangeTracker.OriginalValues.ContainsKey("tblDLInvoice") AndAlso (Me.ChangeTracker.OriginalValues("tblDLInvoice") Is Me.tblDLInvoice) Then
                Me.ChangeTracker.OriginalValues.Remove("tblDLInvoice")
            Else
                Me.ChangeTracker.RecordOriginalValue("tblDLInvoice", previousValue)
            End If

            If Me.tblDLInvoice IsNot Nothing AndAlso Not Me.tblDLInvoice.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblDLInvoice.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same link maintenance for the debtor, keyed by Debtor.
    ''' </summary>
    Private Sub FixuptblDebtor(previousValue As tblDebtor, _
                Optional skipKeys As Boolean = False)

        If IsDeserializing Then
            Return
        End If

        If Not previousValue Is Nothing Then
            If previousValue.tblOnlineTuitions.Contains(Me) Then
                previousValue.tblOnlineTuitions.Remove(Me)
            End If
        End If

        If Not (Me.tblDebtor Is Nothing) Then
            If Not Me.tblDebtor.tblOnlineTuitions.Contains(Me) Then
                Me.tblDebtor.tblOnlineTuitions.Add(Me)
            End If

            ' The Debtor scalar follows the attached debtor's Debtor value.
            Me.Debtor = Me.tblDebtor.Debtor
        ElseIf Not skipKeys Then
            Me.Debtor = Nothing
        End If

        If Me.ChangeTracker.ChangeTrackingEnabled Then

            ' A debtor reference set back to its recorded original loses its original-value entry;
            ' any other change records the previous debtor.
            If Me.ChangeTracker.OriginalValues.ContainsKey("tblDebtor") AndAlso (Me.ChangeTracker.OriginalValues("tblDebtor") Is Me.tblDebtor) Then
                Me.ChangeTracker.OriginalValues.Remove("tblDebtor")
            Else
                Me.ChangeTracker.RecordOriginalValue("tblDebtor", previousValue)
            End If

            If Me.tblDebtor IsNot Nothing AndAlso Not Me.tblDebtor.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblDebtor.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same link maintenance for the remission, keyed by Remission.
    ''' </summary>
    Private Sub FixuptblRemission(previousValue As tblRemission, _
                Optional skipKeys As Boolean = False)

        If IsDeserializing Then
            Return
        End If

        If Not previousValue Is Nothing Then
            If previousValue.tblOnlineTuitions.Contains(Me) Then
                previousValue.tblOnlineTuitions.Remove(Me)
            End If
        End If

        If Not (Me.tblRemission Is Nothing) Then
            If Not Me.tblRemission.tblOnlineTuitions.Contains(Me) Then
                Me.tblRemission.tblOnlineTuitions.Add(Me)
            End If

            ' The Remission scalar follows the attached remission's key; the setter then keeps the
            ' reference because the values match.
            Me.Remission = Me.tblRemission.Remission
        ElseIf Not skipKeys Then
            Me.Remission = Nothing
        End If

        If Me.ChangeTracker.ChangeTrackingEnabled Then

            ' Setting the remission back to its recorded original removes the original-value
            ' entry.
            If Me.ChangeTracker.OriginalValues.ContainsKey("tblRemission") AndAlso (Me.ChangeTracker.OriginalValues("tblRemission") Is Me.tblRemission) Then
                Me.ChangeTracker.OriginalValues.Remove("tblRemission")
            Else
                Me.ChangeTracker.RecordOriginalValue("tblRemission", previousValue)
            End If

            If Me.tblRemission IsNot Nothing AndAlso Not Me.tblRemission.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblRemission.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' CollectionChanged handler for tblOnlineTuitionLines; a Replace event supplies both NewItems
    ''' and OldItems, and both are handled.
    ''' </summary>
    Private Sub FixuptblOnlineTuitionLines(sender As Object, e As NotifyCollectionChangedEventArgs)

        ' Lines arriving during deserialisation already carry their back-references, so nothing is
        ' done.
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblOnlineTuitionLine In e.NewItems
                ' Setting the line's back-reference makes the line point to this tuition, whatever
                ' it pointed to before.
                item.tblOnlineTuition = Me

                If Me.ChangeTracker.ChangeTrackingEnabled Then

                    ' An added line that is not yet tracked has StartTracking called before the
                    ' addition is recorded, so its own later edits are logged too.
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If

                    ' The addition is logged only while this entity tracks changes; untracked
                    ' additions leave no record.
                    Me.ChangeTracker.RecordAdditionToCollectionProperties("tblOnlineTuitionLines", item)

                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblOnlineTuitionLine In e.OldItems

                ' The back-reference is cleared only if it still points here, so a line already
                ' moved to another tuition keeps its new parent.
                If ReferenceEquals(item.tblOnlineTuition, Me) Then
                    item.tblOnlineTuition = Nothing
                End If

                If Me.ChangeTracker.ChangeTrackingEnabled Then
                    ' Removals are logged under the same property name as additions, so the
                    ' tracker sees both sides of the collection's changes.
                    Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblOnlineTuitionLines", item)
                End If

            Next
        End If
    End Sub

#End Region

End Class

End Namespace
