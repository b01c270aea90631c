' Holds one debtor record as a serializable entity in which each primitive property write is
' change-tracked and announced. Each setter compares the incoming value with Object.Equals, passes
' the old value to ChangeTracker.RecordOriginalValue, stores the new one and calls
' OnPropertyChanged. That call moves the tracker state to Modified unless it is Added or Deleted,
' then raises PropertyChanged. ChangeTracker creates its ObjectChangeTracker on first read and
' keeps HandleObjectStateChanging subscribed to whichever tracker is current. Serialization
' callbacks bracket loading with IsDeserializing and turn tracking on afterwards, and Clone reuses
' the data-contract path to make a deep copy.
Option Explicit On
Option Strict On
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports System.Runtime.CompilerServices
Imports System.Collections.Generic

Namespace Models

''' <summary>
''' IsReference:=True makes DataContractSerializer write each object once and refer back to it by
''' id, so shared references and cycles survive Clone and any data-contract transport. Serializable
''' also allows formatter-based serialization, which works on fields and therefore skips the
''' NonSerialized _changeTracker.
''' </summary>
<Serializable()> _
<DataContract(IsReference:=True)> _
Public Class vwDebtor
    Implements IObjectWithChangeTracker, INotifyPropertyChanged

    ''' <summary>
    ''' The key is the backing field of the Debtor property, so reassigning Debtor changes the key.
    ''' A new instance reports Guid.Empty until Debtor is set.
    ''' </summary>
    Public Function EntityKey() As System.Guid Implements IObjectWithChangeTracker.EntityKey
        Return _debtor
    End Function

    ''' <summary>
    ''' Returns an empty string for every instance, whatever the property values are.
    ''' </summary>
    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        Return ""
    End Function

    ''' <summary>
    ''' Builds a new list on each call, so a caller that edits the returned list does not affect
    ''' later calls. It holds 19 names: DebtAllowanceDate, the five remission dates, the five
    ''' remission Guids, the five Dsc strings, DebtorType, Expr8 and GAApplicationDate. Each name
    ''' matches a property declared below, so renaming one of those properties without updating this
    ''' list leaves a stale name here.
    ''' </summary>
    Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        Dim propertyNames As New List(Of String)
        propertyNames.Add("DebtAllowanceDate")
        propertyNames.Add("SchoolRemissionDate")
        propertyNames.Add("CentreRemissionDate")
        propertyNames.Add("SubscriptionRemissionDate")
        propertyNames.Add("ResourceRemissionDate")
        propertyNames.Add("GroupRemissionDate")
        propertyNames.Add("SchoolRemission")
        propertyNames.Add("CentreRemission")
        propertyNames.Add("SubscriptionRemission")
        propertyNames.Add("ResourceRemission")
        propertyNames.Add("GroupRemission")
        propertyNames.Add("SchoolRemissionDsc")
        propertyNames.Add("CentreRemissionDsc")
        propertyNames.Add("SubscriptionRemissionDsc")
        propertyNames.Add("ResourceRemissionDsc")
        propertyNames.Add("GroupRemissionDsc")
        propertyNames.Add("DebtorType")
        propertyNames.Add("Expr8")
        propertyNames.Add("GAApplicationDate")
        Return propertyNames
    End Function

    ''' <summary>
    ''' Returns Nothing for every foreign-key name, so callers resolving a parent type from this
    ''' entity always get no type.
    ''' </summary>
    Public Function GetParentEntityType(ByVal ForeignKeyPropertyName As String) As System.Type Implements IObjectWithChangeTracker.GetParentEntityType
        ' ToLower is called on the argument before anything else, so passing Nothing raises
        ' NullReferenceException instead of returning Nothing.
        Dim keyName As String = ForeignKeyPropertyName.ToLower()
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns an empty string for every instance.
    ''' </summary>
    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return ""
    End Function

    ''' <summary>
    ''' Never adds the entity and always reports False. Entity.GetType() runs first, so a Nothing
    ''' argument raises NullReferenceException.
    ''' </summary>
    Public Function AddEntityToCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
        Dim entityType As System.Type = Entity.GetType()
        Return False
    End Function

    ''' <summary>
    ''' Like AddEntityToCollection, it removes nothing and returns False for any non-null entity,
    ''' and throws NullReferenceException for Nothing.
    ''' </summary>
    Public Function RemoveEntityFromCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
        Dim entityType As System.Type = Entity.GetType()
        Return False
    End Function

    ''' <summary>
    ''' Makes a deep copy by writing this object to memory with DataContractSerializer and reading
    ''' it straight back. Every DataMember is copied, including the ChangeTracker, so the clone
    ''' starts with the same tracked state. Its OnDeserializedMethod runs during ReadObject and
    ''' turns tracking on for the copy.
    ''' </summary>
    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
        Dim serializer As New DataContractSerializer(GetType(vwDebtor))
        Using stream As New System.IO.MemoryStream()
            serializer.WriteObject(stream, Me)
            ' WriteObject leaves the stream positioned at its end, so without rewinding to 0
            ' ReadObject would find no data to read.
            stream.Position = 0
            ' ReadObject returns Object, and Option Strict On requires the explicit CType to get
            ' back the concrete type.
            Return CType(serializer.ReadObject(stream), vwDebtor)
        End Using
    End Function

    #Region "Primitive Properties"

    ''' <summary>
    ''' DataMember sits on the property, not the field, so DataContractSerializer reads through the
    ''' getter and writes through the setter. On deserialization each value therefore passes through
    ''' the same tracking code as a normal assignment.
    ''' </summary>
    <DataMember()> _
    Public Property AccountNo As String
        Get
            Return _accountNo
        End Get
        Set(value As String)
            ' Object.Equals uses ordinal, case-sensitive string equality. Changing "smith" to
            ' "Smith" is recorded, while assigning the same text again does nothing. Nothing and
            ' "" count as different values, so replacing Nothing with an empty string is still a
            ' change.
            If Object.Equals(_accountNo, value) = False Then
                ' The old value must be recorded before the field is overwritten. If these two
                ' lines were swapped, the tracker would store the new value as the original.
                ChangeTracker.RecordOriginalValue("AccountNo", _accountNo)
                _accountNo = value
                ' The notification comes after the assignment, so PropertyChanged handlers that
                ' read AccountNo see the new value.
                OnPropertyChanged("AccountNo")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Writing this field directly bypasses RecordOriginalValue and OnPropertyChanged, so such a
    ''' change is neither tracked nor announced.
    ''' </summary>
    Private _accountNo As String

    <DataMember()> _
    Public Property DebtorStatus As String
        Get
            Return _debtorStatus
        End Get
        Set(value As String)
            If Object.Equals(_debtorStatus, value) = False Then
                ChangeTracker.RecordOriginalValue("DebtorStatus", _debtorStatus)
                _debtorStatus = value
                OnPropertyChanged("DebtorStatus")
            End If
        End Set
    End Property
    Private _debtorStatus As String

    ''' <summary>
    ''' On a new instance the field defaults to False, so assigning False first leaves the state
    ''' unchanged and raises no event. Only True counts as a change.
    ''' </summary>
    <DataMember()> _
    Public Property DebtAllowance As Boolean
        Get
            Return _debtAllowance
        End Get
        Set(value As Boolean)
            If Object.Equals(_debtAllowance, value) = False Then
                ChangeTracker.RecordOriginalValue("DebtAllowance", _debtAllowance)
                _debtAllowance = value
                OnPropertyChanged("DebtAllowance")
            End If
        End Set
    End Property
    Private _debtAllowance As Boolean

    <DataMember()> _
    Public Property DebtAllowanceDate As Nullable(Of Date)
        Get
            Return _debtAllowanceDate
        End Get
        Set(value As Nullable(Of Date))
            ' Both Nullable values are boxed before comparison. An empty Nullable boxes to
            ' Nothing, so Nothing against Nothing is equal and skipped, Nothing against a date is
            ' a change, and two equal dates are skipped. Date equality compares ticks, so the same
            ' day with a different time of day still counts as a change.
            If Object.Equals(_debtAllowanceDate, value) = False Then
                ChangeTracker.RecordOriginalValue("DebtAllowanceDate", _debtAllowanceDate)
                _debtAllowanceDate = value
                OnPropertyChanged("DebtAllowanceDate")
            End If
        End Set
    End Property
    Private _debtAllowanceDate As Nullable(Of Date)

    <DataMember()> _
    Public Property DebtAllowanceNotes As String
        Get
            Return _debtAllowanceNotes
        End Get
        Set(value As String)
            If Object.Equals(_debtAllowanceNotes, value) = False Then
                ChangeTracker.RecordOriginalValue("DebtAllowanceNotes", _debtAllowanceNotes)
                _debtAllowanceNotes = value
                OnPropertyChanged("DebtAllowanceNotes")
            End If
        End Set
    End Property
    Private _debtAllowanceNotes As String

    ''' <summary>
    ''' Byte holds 0 to 255. Under Option Strict an Integer source must be converted explicitly, and
    ''' CByte(256) throws OverflowException before this setter runs.
    ''' </summary>
    <DataMember()> _
    Public Property Classification As Byte
        Get
            Return _classification
        End Get
        Set(value As Byte)
            ' Both sides box to Byte, so the comparison is by numeric value. Assigning 3 when the
            ' field holds 3 records nothing.
            If Object.Equals(_classification, value) = False Then
                ChangeTracker.RecordOriginalValue("Classification", _classification)
                _classification = value
                OnPropertyChanged("Classification")
            End If
        End Set
    End Property
    Private _classification As Byte

    <DataMember()> _
    Public Property SchoolRemissionDate As Nullable(Of Date)
        Get
            Return _schoolRemissionDate
        End Get
        Set(value As Nullable(Of Date))
            If Object.Equals(_schoolRemissionDate, value) = False Then
                ChangeTracker.RecordOriginalValue("SchoolRemissionDate", _schoolRemissionDate)
                _schoolRemissionDate = value
                OnPropertyChanged("SchoolRemissionDate")
            End If
        End Set
    End Property
    Private _schoolRemissionDate As Nullable(Of Date)

    <DataMember()> _
    Public Property CentreRemissionDate As Nullable(Of Date)
        Get
            Return _centreRemissionDate
        End Get
        Set(value As Nullable(Of Date))
            If Object.Equals(_centreRemissionDate, value) = False Then
                ChangeTracker.RecordOriginalValue("CentreRemissionDate", _centreRemissionDate)
                _centreRemissionDate = value
                OnPropertyChanged("CentreRemissionDate")
            End If
        End Set
    End Property
    Private _centreRemissionDate As Nullable(Of Date)

    <DataMember()> _
    Public Property SubscriptionRemissionDate As Nullable(Of Date)
        Get
            Return _subscriptionRemissionDate
        End Get
        Set(value As Nullable(Of Date))
            If Object.Equals(_subscriptionRemissionDate, value) = False Then
                ChangeTracker.RecordOriginalValue("SubscriptionRemissionDate", _subscriptionRemissionDate)
                _subscriptionRemissionDate = value
                OnPropertyChanged("SubscriptionRemissionDate")
            End If
        End Set
    End Property
    Private _subscriptionRemissionDate As Nullable(Of Date)

    <DataMember()> _
    Public Property ResourceRemissionDate As Nullable(Of Date)
        Get
            Return _resourceRemissionDate
        End Get
        Set(value As Nullable(Of Date))
            If Object.Equals(_resourceRemissionDate, value) = False Then
                ChangeTracker.RecordOriginalValue("ResourceRemissionDate", _resourceRemissionDate)
                _resourceRemissionDate = value
                OnPropertyChanged("ResourceRemissionDate")
            End If
        End Set
    End Property
    Private _resourceRemissionDate As Nullable(Of Date)

    <DataMember()> _
    Public Property GroupRemissionDate As Nullable(Of Date)
        Get
            Return _groupRemissionDate
        End Get
        Set(value As Nullable(Of Date))
            If Object.Equals(_groupRemissionDate, value) = False Then
                ChangeTracker.RecordOriginalValue("GroupRemissionDate", _groupRemissionDate)
                _groupRemissionDate = value
                OnPropertyChanged("GroupRemissionDate")
            End If
        End Set
    End Property
    Private _groupRemissionDate As Nullable(Of Date)

    <DataMember()> _
    Public Property SchoolRemission As Nullable(Of Guid)
        Get
            Return _schoolRemission
        End Get
        Set(value As Nullable(Of Guid))
            ' An empty Nullable(Of Guid) and one holding Guid.Empty are different: the first boxes
            ' to Nothing and the second to a real Guid. Moving between them is therefore recorded
            ' as a change.
            If Object.Equals(_schoolRemission, value) = False Then
                ChangeTracker.RecordOriginalValue("SchoolRemission", _schoolRemission)
                _schoolRemission = value
                OnPropertyChanged("SchoolRemission")
            End If
        End Set
    End Property
    Private _schoolRemission As Nullable(Of Guid)

    <DataMember()> _
    Public Property CentreRemission As Nullable(Of Guid)
        Get
            Return _centreRemission
        End Get
        Set(value As Nullable(Of Guid))
            If Object.Equals(_centreRemission, value) = False Then
                ChangeTracker.RecordOriginalValue("CentreRemission", _centreRemission)
                _centreRemission = value
                OnPropertyChanged("CentreRemission")
            End If
        End Set
    End Property
    Private _centreRemission As Nullable(Of Guid)

    <DataMember()> _
    Public Property SubscriptionRemission As Nullable(Of Guid)
        Get
            Return _subscriptionRemission
        End Get
        Set(value As Nullable(Of Guid))
            If Object.Equals(_subscriptionRemission, value) = False Then
                ChangeTracker.RecordOriginalValue("SubscriptionRemission", _subscriptionRemission)
                _subscriptionRemission = value
                OnPropertyChanged("SubscriptionRemission")
            End If
        End Set
    End Property
    Private _subscriptionRemission As Nullable(Of Guid)

    <DataMember()> _
    Public Property ResourceRemission As Nullable(Of Guid)
        Get
            Return _resourceRemission
        End Get
        Set(value As Nullable(Of Guid))
            If Object.Equals(_resourceRemission, value) = False Then
                ChangeTracker.RecordOriginalValue("ResourceRemission", _resourceRemission)
                _resourceRemission = value
                OnPropertyChanged("ResourceRemission")
            End If
        End Set
    End Property
    Private _resourceRemission As Nullable(Of Guid)

    <DataMember()> _
    Public Property GroupRemission As Nullable(Of Guid)
        Get
            Return _groupRemission
        End Get
        Set(value As Nullable(Of Guid))
            If Object.Equals(_groupRemission, value) = False Then
                ChangeTracker.RecordOriginalValue("GroupRemission", _groupRemission)
                _groupRemission = value
                OnPropertyChanged("GroupRemission")
            End If
        End Set
    End Property
    Private _groupRemission As Nullable(Of Guid)

    <DataMember()> _
    Public Property Title As String
        Get
            Return _title
        End Get
        Set(value As String)
            If Object.Equals(_title, value) = False Then
                ChangeTracker.RecordOriginalValue("Title", _title)
                _title = value
                OnPropertyChanged("Title")
            End If
        End Set
    End Property
    Private _title As String

    <DataMember()> _
    Public Property FirstName As String
        Get
            Return _firstName
        End Get
        Set(value As String)
            If Object.Equals(_firstName, value) = False Then
                ChangeTracker.RecordOriginalValue("FirstName", _firstName)
                _firstName = value
                OnPropertyChanged("FirstName")
            End If
        End Set
    End Property
    Private _firstName As String

    <DataMember()> _
    Public Property MiddleName As String
        Get
            Return _middleName
        End Get
        Set(value As String)
            If Object.Equals(_middleName, value) = False Then
                ChangeTracker.RecordOriginalValue("MiddleName", _middleName)
                _middleName = value
                OnPropertyChanged("MiddleName")
            End If
        End Set
    End Property
    Private _middleName As String

    <DataMember()> _
    Public Property LastName As String
        Get
            Return _lastName
        End Get
        Set(value As String)
            If Object.Equals(_lastName, value) = False Then
                ChangeTracker.RecordOriginalValue("LastName", _lastName)
                _lastName = value
                OnPropertyChanged("LastName")
            End If
        End Set
    End Property
    Private _lastName As String

    <DataMember()> _
    Public Property Email As String
        Get
            Return _email
        End Get
        Set(value As String)
            ' The value is stored exactly as given, with no format check or trimming, so " a@b "
            ' and "a@b" are distinct values and switching between them is tracked.
            If Object.Equals(_email, value) = False Then
                ChangeTracker.RecordOriginalValue("Email", _email)
                _email = value
                OnPropertyChanged("Email")
            End If
        End Set
    End Property
    Private _email As String

    <DataMember()> _
    Public Property LandLine1 As String
        Get
            Return _landLine1
        End Get
        Set(value As String)
            If Object.Equals(_landLine1, value) = False Then
                ChangeTracker.RecordOriginalValue("LandLine1", _landLine1)
                _landLine1 = value
                OnPropertyChanged("LandLine1")
            End If
        End Set
    End Property
    Private _landLine1 As String

    <DataMember()> _
    Public Property LandLine2 As String
        Get
            Return _landLine2
        End Get
        Set(value As String)
            If Object.Equals(_landLine2, value) = False Then
                ChangeTracker.RecordOriginalValue("LandLine2", _landLine2)
                _landLine2 = value
                OnPropertyChanged("LandLine2")
            End If
        End Set
    End Property
    Private _landLine2 As String

    <DataMember()> _
    Public Property Mobile1 As String
        Get
            Return _mobile1
        End Get
        Set(value As String)
            If Object.Equals(_mobile1, value) = False Then
                ChangeTracker.RecordOriginalValue("Mobile1", _mobile1)
                _mobile1 = value
                OnPropertyChanged("Mobile1")
            End If
        End Set
    End Property
    Private _mobile1 As String

    <DataMember()> _
    Public Property AddressLine1 As String
        Get
            Return _addressLine1
        End Get
        Set(value As String)
            If Object.Equals(_addressLine1, value) = False Then
                ChangeTracker.RecordOriginalValue("AddressLine1", _addressLine1)
                _addressLine1 = value
                OnPropertyChanged("AddressLine1")
            End If
        End Set
    End Property
    Private _addressLine1 As String

    <DataMember()> _
    Public Property AddressLine2 As String
        Get
            Return _addressLine2
        End Get
        Set(value As String)
            If Object.Equals(_addressLine2, value) = False Then
                ChangeTracker.RecordOriginalValue("AddressLine2", _addressLine2)
                _addressLine2 = value
                OnPropertyChanged("AddressLine2")
            End If
        End Set
    End Property
    Private _addressLine2 As String

    <DataMember()> _
    Public Property Town As String
        Get
            Return _town
        End Get
        Set(value As String)
            If Object.Equals(_town, value) = False Then
                ChangeTracker.RecordOriginalValue("Town", _town)
                _town = value
                OnPropertyChanged("Town")
            End If
        End Set
    End Property
    Private _town As String

    <DataMember()> _
    Public Property County As String
        Get
            Return _county
        End Get
        Set(value As String)
            If Object.Equals(_county, value) = False Then
                ChangeTracker.RecordOriginalValue("County", _county)
                _county = value
                OnPropertyChanged("County")
            End If
        End Set
    End Property
    Private _county As String

    <DataMember()> _
    Public Property PostCode As String
        Get
            Return _postCode
        End Get
        Set(value As String)
            If Object.Equals(_postCode, value) = False Then
                ChangeTracker.RecordOriginalValue("PostCode", _postCode)
                _postCode = value
                OnPropertyChanged("PostCode")
            End If
        End Set
    End Property
    Private _postCode As String

    <DataMember()> _
    Public Property Country As String
        Get
            Return _country
        End Get
        Set(value As String)
            If Object.Equals(_country, value) = False Then
                ChangeTracker.RecordOriginalValue("Country", _country)
                _country = value
                OnPropertyChanged("Country")
            End If
        End Set
    End Property
    Private _country As String

    <DataMember()> _
    Public Property FaxNo As String
        Get
            Return _faxNo
        End Get
        Set(value As String)
            If Object.Equals(_faxNo, value) = False Then
                ChangeTracker.RecordOriginalValue("FaxNo", _faxNo)
                _faxNo = value
                OnPropertyChanged("FaxNo")
            End If
        End Set
    End Property
    Private _faxNo As String

    <DataMember()> _
    Public Property ContactName As String
        Get
            Return _contactName
        End Get
        Set(value As String)
            If Object.Equals(_contactName, value) = False Then
                ChangeTracker.RecordOriginalValue("ContactName", _contactName)
                _contactName = value
                OnPropertyChanged("ContactName")
            End If
        End Set
    End Property
    Private _contactName As String

    <DataMember()> _
    Public Property DDEnabled As Boolean
        Get
            Return _dDEnabled
        End Get
        Set(value As Boolean)
            If Object.Equals(_dDEnabled, value) = False Then
                ChangeTracker.RecordOriginalValue("DDEnabled", _dDEnabled)
                _dDEnabled = value
                OnPropertyChanged("DDEnabled")
            End If
        End Set
    End Property
    Private _dDEnabled As Boolean

    ''' <summary>
    ''' Stored and compared as plain text, so "12-34-56" and "123456" are different values and
    ''' switching between them is tracked.
    ''' </summary>
    <DataMember()> _
    Public Property DDSortCode As String
        Get
            Return _dDSortCode
        End Get
        Set(value As String)
            If Object.Equals(_dDSortCode, value) = False Then
                ChangeTracker.RecordOriginalValue("DDSortCode", _dDSortCode)
                _dDSortCode = value
                OnPropertyChanged("DDSortCode")
            End If
        End Set
    End Property
    Private _dDSortCode As String

    <DataMember()> _
    Public Property DDAccountNo As String
        Get
            Return _dDAccountNo
        End Get
        Set(value As String)
            If Object.Equals(_dDAccountNo, value) = False Then
                ChangeTracker.RecordOriginalValue("DDAccountNo", _dDAccountNo)
                _dDAccountNo = value
                OnPropertyChanged("DDAccountNo")
            End If
        End Set
    End Property
    Private _dDAccountNo As String

    <DataMember()> _
    Public Property DDAccountName As String
        Get
            Return _dDAccountName
        End Get
        Set(value As String)
            If Object.Equals(_dDAccountName, value) = False Then
                ChangeTracker.RecordOriginalValue("DDAccountName", _dDAccountName)
                _dDAccountName = value
                OnPropertyChanged("DDAccountName")
            End If
        End Set
    End Property
    Private _dDAccountName As String

    ''' <summary>
    ''' Decimal equality compares numeric value and ignores scale. Assigning 1.00 when the field
    ''' holds 1.0 is seen as no change, so the new scale is not stored and no event is raised.
    ''' </summary>
    <DataMember()> _
    Public Property DDAmount As Decimal
        Get
            Return _dDAmount
        End Get
        Set(value As Decimal)
            ' Because of the value comparison above, a stored amount of 10.5 keeps its original
            ' scale when 10.50 is assigned.
            If Object.Equals(_dDAmount, value) = False Then
                ChangeTracker.RecordOriginalValue("DDAmount", _dDAmount)
                _dDAmount = value
                OnPropertyChanged("DDAmount")
            End If
        End Set
    End Property
    Private _dDAmount As Decimal

    <DataMember()> _
    Public Property DDRef As String
        Get
            Return _dDRef
        End Get
        Set(value As String)
            If Object.Equals(_dDRef, value) = False Then
                ChangeTracker.RecordOriginalValue("DDRef", _dDRef)
                _dDRef = value
                OnPropertyChanged("DDRef")
            End If
        End Set
    End Property
    Private _dDRef As String

    <DataMember()> _
    Public Property SchoolRemissionDsc As String
        Get
            Return _schoolRemissionDsc
        End Get
        Set(value As String)
            If Object.Equals(_schoolRemissionDsc, value) = False Then
                ChangeTracker.RecordOriginalValue("SchoolRemissionDsc", _schoolRemissionDsc)
                _schoolRemissionDsc = value
                OnPropertyChanged("SchoolRemissionDsc")
            End If
        End Set
    End Property
    Private _schoolRemissionDsc As String

    <DataMember()> _
    Public Property CentreRemissionDsc As String
        Get
            Return _centreRemissionDsc
        End Get
        Set(value As String)
            If Object.Equals(_centreRemissionDsc, value) = False Then
                ChangeTracker.RecordOriginalValue("CentreRemissionDsc", _centreRemissionDsc)
                _centreRemissionDsc = value
                OnPropertyChanged("CentreRemissionDsc")
            End If
        End Set
    End Property
    Private _centreRemissionDsc As String

    <DataMember()> _
    Public Property SubscriptionRemissionDsc As String
        Get
            Return _subscriptionRemissionDsc
        End Get
        Set(value As String)
            If Object.Equals(_subscriptionRemissionDsc, value) = False Then
                ChangeTracker.RecordOriginalValue("SubscriptionRemissionDsc", _subscriptionRemissionDsc)
                _subscriptionRemissionDsc = value
                OnPropertyChanged("SubscriptionRemissionDsc")
            End If
        End Set
    End Property
    Private _subscriptionRemissionDsc As String

    <DataMember()> _
    Public Property ResourceRemissionDsc As String
        Get
            Return _resourceRemissionDsc
        End Get
        Set(value As String)
            If Object.Equals(_resourceRemissionDsc, value) = False Then
                ChangeTracker.RecordOriginalValue("ResourceRemissionDsc", _resourceRemissionDsc)
                _resourceRemissionDsc = value
                OnPropertyChanged("ResourceRemissionDsc")
            End If
        End Set
    End Property
    Private _resourceRemissionDsc As String

    <DataMember()> _
    Public Property GroupRemissionDsc As String
        Get
            Return _groupRemissionDsc
        End Get
        Set(value As String)
            If Object.Equals(_groupRemissionDsc, value) = False Then
                ChangeTracker.RecordOriginalValue("GroupRemissionDsc", _groupRemissionDsc)
                _groupRemissionDsc = value
                OnPropertyChanged("GroupRemissionDsc")
            End If
        End Set
    End Property
    Private _groupRemissionDsc As String

    ''' <summary>
    ''' This is the value EntityKey returns. Changing it goes through the same tracking as any other
    ''' column and also changes the entity's key.
    ''' </summary>
    <DataMember()> _
    Public Property Debtor As System.Guid
        Get
            Return _debtor
        End Get
        Set(value As System.Guid)
            ' Guid equality is by value, so assigning a different Guid instance with the same
            ' value is skipped.
            If Object.Equals(_debtor, value) = False Then
                ChangeTracker.RecordOriginalValue("Debtor", _debtor)
                _debtor = value
                OnPropertyChanged("Debtor")
            End If
        End Set
    End Property
    Private _debtor As System.Guid

    <DataMember()> _
    Public Property UseReminderLetter As Boolean
        Get
            Return _useReminderLetter
        End Get
        Set(value As Boolean)
            If Object.Equals(_useReminderLetter, value) = False Then
                ChangeTracker.RecordOriginalValue("UseReminderLetter", _useReminderLetter)
                _useReminderLetter = value
                OnPropertyChanged("UseReminderLetter")
            End If
        End Set
    End Property
    Private _useReminderLetter As Boolean

    <DataMember()> _
    Public Property Archive As Boolean
        Get
            Return _archive
        End Get
        Set(value As Boolean)
            If Object.Equals(_archive, value) = False Then
                ChangeTracker.RecordOriginalValue("Archive", _archive)
                _archive = value
                OnPropertyChanged("Archive")
            End If
        End Set
    End Property
    Private _archive As Boolean

    <DataMember()> _
    Public Property Individual As Boolean
        Get
            Return _individual
        End Get
        Set(value As Boolean)
            If Object.Equals(_individual, value) = False Then
                ChangeTracker.RecordOriginalValue("Individual", _individual)
                _individual = value
                OnPropertyChanged("Individual")
            End If
        End Set
    End Property
    Private _individual As Boolean

    <DataMember()> _
    Public Property DebtorType As String
        Get
            Return _debtorType
        End Get
        Set(value As String)
            If Object.Equals(_debtorType, value) = False Then
                ChangeTracker.RecordOriginalValue("DebtorType", _debtorType)
                _debtorType = value
                OnPropertyChanged("DebtorType")
            End If
        End Set
    End Property
    Private _debtorType As String

    ''' <summary>
    ''' Changes here are tracked like any column. Nothing in this class recomputes it from other
    ''' properties.
    ''' </summary>
    <DataMember()> _
    Public Property OutstandingBalance As Decimal
        Get
            Return _outstandingBalance
        End Get
        Set(value As Decimal)
            If Object.Equals(_outstandingBalance, value) = False Then
                ChangeTracker.RecordOriginalValue("OutstandingBalance", _outstandingBalance)
                _outstandingBalance = value
                OnPropertyChanged("OutstandingBalance")
            End If
        End Set
    End Property
    Private _outstandingBalance As Decimal

    ''' <summary>
    ''' Expr8 is one of the names that GetDataboundProperties returns, so its name must stay in step
    ''' with that list.
    ''' </summary>
    <DataMember()> _
    Public Property Expr8 As String
        Get
            Return _expr8
        End Get
        Set(value As String)
            If Object.Equals(_expr8, value) = False Then
                ChangeTracker.RecordOriginalValue("Expr8", _expr8)
                _expr8 = value
                OnPropertyChanged("Expr8")
            End If
        End Set
    End Property
    Private _expr8 As String

    ''' <summary>
    ''' Any Int32 value is accepted, with no range check. Under Option Strict, assigning a Boolean
    ''' would need an explicit conversion.
    ''' </summary>
    <DataMember()> _
    Public Property GAEnabled As Integer
        Get
            Return _gAEnabled
        End Get
        Set(value As Integer)
            If Object.Equals(_gAEnabled, value) = False Then
                ChangeTracker.RecordOriginalValue("GAEnabled", _gAEnabled)
                _gAEnabled = value
                OnPropertyChanged("GAEnabled")
            End If
        End Set
    End Property
    Private _gAEnabled As Integer

    <DataMember()> _
    Public Property GATitle As String
        Get
            Return _gATitle
        End Get
        Set(value As String)
            If Object.Equals(_gATitle, value) = False Then
                ChangeTracker.RecordOriginalValue("GATitle", _gATitle)
                _gATitle = value
                OnPropertyChanged("GATitle")
            End If
        End Set
    End Property
    Private _gATitle As String

    <DataMember()> _
    Public Property GAInitials As String
        Get
            Return _gAInitials
        End Get
        Set(value As String)
            If Object.Equals(_gAInitials, value) = False Then
                ChangeTracker.RecordOriginalValue("GAInitials", _gAInitials)
                _gAInitials = value
                OnPropertyChanged("GAInitials")
            End If
        End Set
    End Property
    Private _gAInitials As String

    <DataMember()> _
    Public Property GALastName As String
        Get
            Return _gALastName
        End Get
        Set(value As String)
            If Object.Equals(_gALastName, value) = False Then
                ChangeTracker.RecordOriginalValue("GALastName", _gALastName)
                _gALastName = value
                OnPropertyChanged("GALastName")
            End If
        End Set
    End Property
    Private _gALastName As String

    <DataMember()> _
    Public Property GAFirstName As String
        Get
            Return _gAFirstName
        End Get
        Set(value As String)
            If Object.Equals(_gAFirstName, value) = False Then
                ChangeTracker.RecordOriginalValue("GAFirstName", _gAFirstName)
                _gAFirstName = value
                OnPropertyChanged("GAFirstName")
            End If
        End Set
    End Property
    Private _gAFirstName As String

    <DataMember()> _
    Public Property GAAddressLine1 As String
        Get
            Return _gAAddressLine1
        End Get
        Set(value As String)
            If Object.Equals(_gAAddressLine1, value) = False Then
                ChangeTracker.RecordOriginalValue("GAAddressLine1", _gAAddressLine1)
                _gAAddressLine1 = value
                OnPropertyChanged("GAAddressLine1")
            End If
        End Set
    End Property
    Private _gAAddressLine1 As String

    <DataMember()> _
    Public Property GAAddressLine2 As String
        Get
            Return _gAAddressLine2
        End Get
        Set(value As String)
            If Object.Equals(_gAAddressLine2, value) = False Then
                ChangeTracker.RecordOriginalValue("GAAddressLine2", _gAAddressLine2)
                _gAAddressLine2 = value
                OnPropertyChanged("GAAddressLine2")
            End If
        End Set
    End Property
    Private _gAAddressLine2 As String

    <DataMember()> _
    Public Property GATown As String
        Get
            Return _gATown
        End Get
        Set(value As String)
            If Object.Equals(_gATown, value) = False Then
                ChangeTracker.RecordOriginalValue("GATown", _gATown)
                _gATown = value
                OnPropertyChanged("GATown")
            End If
        End Set
    End Property
    Private _gATown As String

    <DataMember()> _
    Public Property GAPostcode As String
        Get
            Return _gAPostcode
        End Get
        Set(value As String)
            If Object.Equals(_gAPostcode, value) = False Then
                ChangeTracker.RecordOriginalValue("GAPostcode", _gAPostcode)
                _gAPostcode = value
                OnPropertyChanged("GAPostcode")
            End If
        End Set
    End Property
    Private _gAPostcode As String

    <DataMember()> _
    Public Property GAStatus As String
        Get
            Return _gAStatus
        End Get
        Set(value As String)
            If Object.Equals(_gAStatus, value) = False Then
                ChangeTracker.RecordOriginalValue("GAStatus", _gAStatus)
                _gAStatus = value
                OnPropertyChanged("GAStatus")
            End If
        End Set
    End Property
    Private _gAStatus As String

    <DataMember()> _
    Public Property GAStatusDsc As String
        Get
            Return _gAStatusDsc
        End Get
        Set(value As String)
            If Object.Equals(_gAStatusDsc, value) = False Then
                ChangeTracker.RecordOriginalValue("GAStatusDsc", _gAStatusDsc)
                _gAStatusDsc = value
                OnPropertyChanged("GAStatusDsc")
            End If
        End Set
    End Property
    Private _gAStatusDsc As String

    ''' <summary>
    ''' Like the other dates, this is listed in GetDataboundProperties and compared as a boxed
    ''' Nullable(Of Date).
    ''' </summary>
    <DataMember()> _
    Public Property GAApplicationDate As Nullable(Of Date)
        Get
            Return _gAApplicationDate
        End Get
        Set(value As Nullable(Of Date))
            If Object.Equals(_gAApplicationDate, value) = False Then
                ChangeTracker.RecordOriginalValue("GAApplicationDate", _gAApplicationDate)
                _gAApplicationDate = value
                OnPropertyChanged("GAApplicationDate")
            End If
        End Set
    End Property
    Private _gAApplicationDate As Nullable(Of Date)

    #End Region

    #Region "Change Tracking"

    ''' <summary>
    ''' Called by every primitive setter after the field changes. It updates tracker state before
    ''' raising the event, so PropertyChanged handlers already see the new state.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanged(ByVal propertyName As [String])
        ' Added and Deleted are kept on purpose. A new entity whose property is edited must still
        ' be inserted, not updated, and a deleted one must stay deleted. For example, Unchanged
        ' becomes Modified, Modified stays Modified, and Added stays Added.
        If (ChangeTracker.State <> ObjectState.Added) AndAlso (ChangeTracker.State <> ObjectState.Deleted) Then
            ' Reading ChangeTracker here may create the tracker if the setter did not already do
            ' so.
            ChangeTracker.State = ObjectState.Modified
        End If
        ' RaiseEvent does nothing when there are no subscribers, so an entity with no bound UI
        ' raises no error.
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Unlike OnPropertyChanged, this leaves ChangeTracker.State alone and only raises the
    ''' notification.
    ''' </summary>
    Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As [String])
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' The event is Private but implements INotifyPropertyChanged.PropertyChanged, so subscribers
    ''' must attach through the interface.
    ''' </summary>
    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' NonSerialized affects only formatter-based serialization, which leaves this field as Nothing
    ''' on load. The ChangeTracker getter then supplies a fresh tracker. DataContractSerializer
    ''' still carries the tracker through the DataMember property below.
    ''' </summary>
    <NonSerialized()> _
    Private _changeTracker As ObjectChangeTracker

    ''' <summary>
    ''' Exposed as a DataMember so the tracked state and original values travel with the entity and
    ''' are restored on load.
    ''' </summary>
    <DataMember()> _
    Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
        Get
            ' The tracker is created lazily on first read, so setters and callbacks never see
            ' Nothing even when deserialization skipped the field.
            If Me._changeTracker Is Nothing Then
                Me._changeTracker = New ObjectChangeTracker()
                ' The handler is attached whenever a tracker is created here, so a deletion on any
                ' tracker this getter hands out reaches HandleObjectStateChanging.
                AddHandler Me._changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            Return Me._changeTracker
        End Get
        Set
            ' The handler is detached from the old tracker first, so that tracker can no longer
            ' call back into this entity. Reassigning the same tracker detaches and reattaches it,
            ' leaving a single subscription.
            If Not (Me._changeTracker Is Nothing) Then
                RemoveHandler Me._changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            ' During DataContractSerializer reads this setter receives the deserialized tracker.
            ' It replaces any tracker that an earlier member's setter created lazily, so state
            ' recorded on that temporary tracker is discarded.
            Me._changeTracker = value
            ' Assigning Nothing leaves no handler attached, and the next read of ChangeTracker
            ' builds a new tracker.
            If Not (Me._changeTracker Is Nothing) Then
                AddHandler Me._changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
        End Set
    End Property

    ''' <summary>
    ''' Reacts only to a move to Deleted and ignores every other state change.
    ''' </summary>
    Private Sub HandleObjectStateChanging(ByVal sender As Object, ByVal e As ObjectStateChangingEventArgs)
        If (e.NewState = ObjectState.Deleted) Then
            ' ClearNavigationProperties is empty in this class, so a deletion has no further
            ' effect unless a derived class overrides it.
            ClearNavigationProperties()
        End If
    End Sub

    ''' <summary>
    ''' Readable by derived classes but set only from the serialization callbacks below. It is True
    ''' only between OnDeserializingMethod and OnDeserializedMethod.
    ''' </summary>
    Protected Property IsDeserializing() As Boolean
        Get
            Return Me._isDeserializing
        End Get
        Private Set
            Me._isDeserializing = value
        End Set
    End Property

    ''' <summary>
    ''' Backing store for IsDeserializing. It defaults to False, so an object built normally never
    ''' reports that it is deserializing.
    ''' </summary>
    Private _isDeserializing As Boolean

    ''' <summary>
    ''' Runs before any member is read, with both serializers, and marks the object as loading.
    ''' </summary>
    <OnDeserializing()> _
        Public Sub OnDeserializingMethod(ByVal context As StreamingContext)
        Me.IsDeserializing = True
    End Sub

    ''' <summary>
    ''' Runs after all members have been assigned, including the ChangeTracker.
    ''' </summary>
    <OnDeserialized()> _
        Public Sub OnDeserializedMethod(ByVal context As StreamingContext)
        ' Cleared before tracking is enabled, so anything that checks IsDeserializing sees the
        ' object as fully loaded once tracking is on.
        Me.IsDeserializing = False
        ' Turns tracking on for the tracker restored by deserialization. If none was restored, as
        ' with formatter serialization, the getter supplies a new tracker first.
        Me.ChangeTracker.ChangeTrackingEnabled = True
    End Sub

    ''' <summary>
    ''' Overridable hook called when the tracker moves to Deleted. Derived classes can override it
    ''' to drop their related-object references.
    ''' </summary>
    Protected Overridable Sub ClearNavigationProperties()
    End Sub

    #End Region

End Class

End Namespace
