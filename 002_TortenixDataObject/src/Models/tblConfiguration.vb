' Holds a single record of business-wide settings as a serializable entity that tracks its own
' edits: database version numbers, contact and address details, and login and sync options. Each
' scalar setter skips unchanged values, hands the previous value to the change tracker and then
' calls OnPropertyChanged. OnPropertyChanged moves the tracker to Modified unless the record is
' Added or Deleted, and raises PropertyChanged. The tracker is created on first access and wired
' to HandleObjectStateChanging, so a move to Deleted runs ClearNavigationProperties.
' Deserialization, including the round trip inside Clone, ends by enabling tracking, after which
' the key can only change while the record is Added.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports System.IO

Namespace Models

''' <summary>
''' IsReference:=True makes DataContractSerializer write each instance once and refer back to it by
''' id, so shared or circular references survive serialization; Serializable lets binary formatters
''' handle the type as well.
''' </summary>
<Serializable>
<DataContract(IsReference:=True)>
Public Class tblConfiguration
    Implements IObjectWithChangeTracker
    Implements INotifyPropertyChanged

    Public Sub New()

    End Sub

    ''' <summary>
    ''' The key is the ID property, so it stays fixed once tracking is enabled and the object is
    ''' past the Added state, as enforced in the ID setter.
    ''' </summary>
    Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
        Return ID
    End Function

    ''' <summary>
    ''' Returns a fixed label for this kind of record, not anything taken from the instance's
    ''' values.
    ''' </summary>
    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        Return "Configuration"
    End Function

    ''' <summary>
    ''' Builds a new list on every call, so callers can change what they get without affecting later
    ''' calls; it names the 26 editable properties below in declaration order, leaving out ID and
    ''' ChangeTracker.
    ''' </summary>
    Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        Dim PropertyList As New List(Of String)

        PropertyList.Add("DatabaseMajor")
        PropertyList.Add("DatabaseMinor")
        PropertyList.Add("DatabaseRevision")
        PropertyList.Add("DatabaseVersion")
        PropertyList.Add("BusinessName")
        PropertyList.Add("AddressLine1")
        PropertyList.Add("AddressLine2")
        PropertyList.Add("Town")
        PropertyList.Add("County")
        PropertyList.Add("Country")
        PropertyList.Add("PostCode")
        PropertyList.Add("TelNo")
        PropertyList.Add("FaxNo")
        PropertyList.Add("EmailAddress")
        PropertyList.Add("SharedLocation")
        PropertyList.Add("VATNumber")
        PropertyList.Add("CompanyNumber")
        PropertyList.Add("CompanyRegNo")
        PropertyList.Add("UseCountryInAddress")
        PropertyList.Add("UseUserGroups")
        PropertyList.Add("LoginMethod")
        PropertyList.Add("AllowWebAccess")
        PropertyList.Add("DomainName")
        PropertyList.Add("LogoutPeriod")
        PropertyList.Add("MobileDatabaseLocation")
        PropertyList.Add("UseExternalSyncService")

        Return PropertyList
    End Function

    ''' <summary>
    ''' Returns Nothing for any name, so no property here is reported as pointing to a parent type;
    ''' a Nothing argument throws first because ToLower is called on it.
    ''' </summary>
    Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
        Dim PropName As String = ForeignKeyPropertyName.ToLower()

        Return Nothing

    End Function

    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return ""
    End Function

    ''' <summary>
    ''' Returns False for every entity, since this record holds no child collections; a Nothing
    ''' argument throws when GetType is called on it.
    ''' </summary>
    Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
        Dim EntityType As System.Type = Entity.GetType()


        Return False
    End Function

    ''' <summary>
    ''' Mirrors AddEntityToCollection: nothing is removed and False is returned for any non-null
    ''' entity.
    ''' </summary>
    Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
        Dim EntityType As System.Type = Entity.GetType()


        Return False
    End Function

    ''' <summary>
    ''' Makes a deep copy by serializing this object to memory and reading it back, so the copy
    ''' shares no object references with the original. ChangeTracker is a data member, so it goes
    ''' through the round trip too, and OnDeserializedMethod runs on the copy, leaving its tracking
    ''' enabled whatever the source's setting was.
    ''' </summary>
    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
        ' use a DataContractSerializer to round-trip the entity 
        Dim clonedEntity As tblConfiguration
        Dim ser As System.Runtime.Serialization.DataContractSerializer
        ser = New System.Runtime.Serialization.DataContractSerializer(GetType(tblConfiguration))
        Using ms As New MemoryStream
            ser.WriteObject(ms, Me)
            ' Rewinds the stream after writing; without it ReadObject would start at the end of
            ' the data and fail.
            ms.Position = 0
            clonedEntity = CType(ser.ReadObject(ms), tblConfiguration)
        End Using
        Return clonedEntity
    End Function

    <DataMember()>
    Public Property ID As Guid
        Get
            Return _iD
        End Get
        Set(value As Guid)
            ' Assigning the current value returns early, so no state change and no event happen.
            If (_iD = value) Then
                Return
            End If

            ' Once tracking is on, the key may change only while the object is Added. For example,
            ' a deserialized record has tracking enabled, so if it is Unchanged or Modified,
            ' setting a different ID throws here.
            If (ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added) Then
                Throw New InvalidOperationException("The property 'ID' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
            End If

            ' Unlike the other setters, no original value is recorded for the key, since it can
            ' only change while the object is new or untracked.
            _iD = value
            OnPropertyChanged("ID")
        End Set
    End Property
    Private _iD As Guid

    <DataMember()>
    Public Property DatabaseMajor As Integer
        Get
            Return _databaseMajor
        End Get
        Set(value As Integer)
            If (_databaseMajor = value) Then
                Return
            End If

            ' The old value goes to the tracker before the field is overwritten; swapping these
            ' two lines would record the new value as the original. Every setter below keeps the
            ' same order.
            ChangeTracker.RecordOriginalValue("DatabaseMajor", _databaseMajor)
            _databaseMajor = value
            OnPropertyChanged("DatabaseMajor")
        End Set
    End Property
    Private _databaseMajor As Integer

    <DataMember()>
    Public Property DatabaseMinor As Integer
        Get
            Return _databaseMinor
        End Get
        Set(value As Integer)
            If (_databaseMinor = value) Then
                Return
            End If

            ChangeTracker.RecordOriginalValue("DatabaseMinor", _databaseMinor)
            _databaseMinor = value
            OnPropertyChanged("DatabaseMinor")
        End Set
    End Property
    Private _databaseMinor As Integer

    <DataMember()>
    Public Property DatabaseRevision As Integer
        Get
            Return _databaseRevision
        End Get
        Set(value As Integer)
            If (_databaseRevision = value) Then
                Return
            End If

            ChangeTracker.RecordOriginalValue("DatabaseRevision", _databaseRevision)
            _databaseRevision = value
            OnPropertyChanged("DatabaseRevision")
        End Set
    End Property
    Private _databaseRevision As Integer

    <DataMember()>
    Public Property DatabaseVersion As Integer
        Get
            Return _databaseVersion
        End Get
        Set(value As Integer)
            If (_databaseVersion = value) Then
                Return
            End If

            ChangeTracker.RecordOriginalValue("DatabaseVersion", _databaseVersion)
            _databaseVersion = value
            OnPropertyChanged("DatabaseVersion")
        End Set
    End Property
    Private _databaseVersion As Integer

    <DataMember()>
    Public Property BusinessName As String
        Get
            Return _businessName
        End Get
        Set(value As String)
            ' Object.Equals treats two Nothing values as equal but Nothing and "" as different.
            ' Changing BusinessName from Nothing to "" therefore counts as an edit: Nothing is
            ' recorded as the original and the record is marked Modified. The string setters below
            ' use the same test.
            If (Object.Equals(_businessName, value)) Then
                Return
            End If

            ChangeTracker.RecordOriginalValue("BusinessName", _businessName)
            _businessName = value
            OnPropertyChanged("BusinessName")
        End Set
    End Property
    Private _businessName As String

    <DataMember()>
    Public Property AddressLine1 As String
        Get
            Return _addressLine1
        End Get
        Set(value As String)
            If (Object.Equals(_addressLine1, value)) Then
                Return
            End If

            ChangeTracker.RecordOriginalValue("AddressLine1", _addressLine1)
            _addressLine1 = value
            OnPropertyChanged("AddressLine1")
        End Set
    End Property
    Private _addressLine1 As String

    <DataMember()>
    Public Property AddressLine2 As String
        Get
            Return _addressLine2
        End Get
        Set(value As String)
            If (Object.Equals(_addressLine2, value)) Then
                Return
            End If

            ChangeTracker.RecordOriginalValue("AddressLine2", _addressLine2)
            _addressLine2 = value
            OnPropertyChanged("AddressLine2")
        End Set
    End Property
    Private _addressLine2 As String

    <DataMember()>
    Public Property Town As String
        Get
            Return _town
        End Get
        Set(value As String)
            If (Object.Equals(_town, value)) Then
                Return
            End If

            ChangeTracker.RecordOriginalValue("Town", _town)
            _town = value
            OnPropertyChanged("Town")
        End Set
    End Property
    Private _town As String

    <DataMember()>
    Public Property County As String
        Get
            Return _county
        End Get
        Set(value As String)
            If (Object.Equals(_county, value)) Then
                Return
            End If

            ChangeTracker.RecordOriginalValue("County", _county)
            _county = value
            OnPropertyChanged("County")
        End Set
    End Property
    Private _county As String

    <DataMember()>
    Public Property Country As String
        Get
            Return _country
        End Get
        Set(value As String)
            If (Object.Equals(_country, value)) Then
                Return
            End If

            ChangeTracker.RecordOriginalValue("Country", _country)
            _country = value
            OnPropertyChanged("Country")
        End Set
    End Property
    Private _country As String

    <DataMember()>
    Public Property PostCode As String
        Get
            Return _postCode
        End Get
        Set(value As String)
            If (Object.Equals(_postCode, value)) Then
                Return
            End If

            ChangeTracker.RecordOriginalValue("PostCode", _postCode)
            _postCode = value
            OnPropertyChanged("PostCode")
        End Set
    End Property
    Private _postCode As String

    <DataMember()>
    Public Property TelNo As String
        Get
            Return _telNo
        End Get
        Set(value As String)
            If (Object.Equals(_telNo, value)) Then
                Return
            End If

            ChangeTracker.RecordOriginalValue("TelNo", _telNo)
            _telNo = value
            OnPropertyChanged("TelNo")
        End Set
    End Property
    Private _telNo As String

    <DataMember()>
    Public Property FaxNo As String
        Get
            Return _faxNo
        End Get
        Set(value As String)
            If (Object.Equals(_faxNo, value)) Then
                Return
            End If

            ChangeTracker.RecordOriginalValue("FaxNo", _faxNo)
            _faxNo = value
            OnPropertyChanged("FaxNo")
        End Set
    End Property
    Private _faxNo As String

    <DataMember()>
    Public Property EmailAddress As String
        Get
            Return _emailAddress
        End Get
        Set(value As String)
            If (Object.Equals(_emailAddress, value)) Then
                Return
            End If

            ChangeTracker.RecordOriginalValue("EmailAddress", _emailAddress)
            _emailAddress = value
            OnPropertyChanged("EmailAddress")
        End Set
    End Property
    Private _emailAddress As String

    <DataMember()>
    Public Property SharedLocation As String
        Get
            Return _sharedLocation
        End Get
        Set(value As String)
            If (Object.Equals(_sharedLocation, value)) Then
                Return
            End If

            ChangeTracker.RecordOriginalValue("SharedLocation", _sharedLocation)
            _sharedLocation = value
            OnPropertyChanged("SharedLocation")
        End Set
    End Property
    Private _sharedLocation As String

    <DataMember()>
    Public Property VATNumber As String
        Get
            Return _vATNumber
        End Get
        Set(value As String)
            If (Object.Equals(_vATNumber, value)) Then
                Return
            End If

            ChangeTracker.RecordOriginalValue("VATNumber", _vATNumber)
            _vATNumber = value
            OnPropertyChanged("VATNumber")
        End Set
    End Property
    Private _vATNumber As String

    <DataMember()>
    Public Property CompanyNumber As String
        Get
            Return _companyNumber
        End Get
        Set(value As String)
            If (Object.Equals(_companyNumber, value)) Then
                Return
            End If

            ChangeTracker.RecordOriginalValue("CompanyNumber", _companyNumber)
            _companyNumber = value
            OnPropertyChanged("CompanyNumber")
        End Set
    End Property
    Private _companyNumber As String

    <DataMember()>
    Public Property CompanyRegNo As String
        Get
            Return _companyRegNo
        End Get
        Set(value As String)
            If (Object.Equals(_companyRegNo, value)) Then
                Return
            End If

            ChangeTracker.RecordOriginalValue("CompanyRegNo", _companyRegNo)
            _companyRegNo = value
            OnPropertyChanged("CompanyRegNo")
        End Set
    End Property
    Private _companyRegNo As String

    <DataMember()>
    Public Property UseCountryInAddress As Boolean
        Get
            Return _useCountryInAddress
        End Get
        Set(value As Boolean)
            If (_useCountryInAddress = value) Then
                Return
            End If

            ChangeTracker.RecordOriginalValue("UseCountryInAddress", _useCountryInAddress)
            _useCountryInAddress = value
            OnPropertyChanged("UseCountryInAddress")
        End Set
    End Property
    Private _useCountryInAddress As Boolean

    <DataMember()>
    Public Property UseUserGroups As Boolean
        Get
            Return _useUserGroups
        End Get
        Set(value As Boolean)
            If (_useUserGroups = value) Then
                Return
            End If

            ChangeTracker.RecordOriginalValue("UseUserGroups", _useUserGroups)
            _useUserGroups = value
            OnPropertyChanged("UseUserGroups")
        End Set
    End Property
    Private _useUserGroups As Boolean

    ''' <summary>
    ''' Stored as a Byte, so values are limited to 0 through 255; this class gives the numbers no
    ''' meaning of its own.
    ''' </summary>
    <DataMember()>
    Public Property LoginMethod As Byte
        Get
            Return _loginMethod
        End Get
        Set(value As Byte)
            If (_loginMethod = value) Then
                Return
            End If

            ChangeTracker.RecordOriginalValue("LoginMethod", _loginMethod)
            _loginMethod = value
            OnPropertyChanged("LoginMethod")
        End Set
    End Property
    Private _loginMethod As Byte

    <DataMember()>
    Public Property AllowWebAccess As Boolean
        Get
            Return _allowWebAccess
        End Get
        Set(value As Boolean)
            If (_allowWebAccess = value) Then
                Return
            End If

            ChangeTracker.RecordOriginalValue("AllowWebAccess", _allowWebAccess)
            _allowWebAccess = value
            OnPropertyChanged("AllowWebAccess")
        End Set
    End Property
    Private _allowWebAccess As Boolean

    <DataMember()>
    Public Property DomainName As String
        Get
            Return _domainName
        End Get
        Set(value As String)
            If (Object.Equals(_domainName, value)) Then
                Return
            End If

            ChangeTracker.RecordOriginalValue("DomainName", _domainName)
            _domainName = value
            OnPropertyChanged("DomainName")
        End Set
    End Property
    Private _domainName As String

    <DataMember()>
    Public Property LogoutPeriod As Short
        Get
            Return _logoutPeriod
        End Get
        Set(value As Short)
            If (_logoutPeriod = value) Then
                Return
            End If

            ChangeTracker.RecordOriginalValue("LogoutPeriod", _logoutPeriod)
            _logoutPeriod = value
            OnPropertyChanged("LogoutPeriod")
        End Set
    End Property
    Private _logoutPeriod As Short

    <DataMember()>
    Public Property MobileDatabaseLocation As String
        Get
            Return _mobileDatabaseLocation
        End Get
        Set(value As String)
            If (Object.Equals(_mobileDatabaseLocation, value)) Then
                Return
            End If

            ChangeTracker.RecordOriginalValue("MobileDatabaseLocation", _mobileDatabaseLocation)
            _mobileDatabaseLocation = value
            OnPropertyChanged("MobileDatabaseLocation")
        End Set
    End Property
    Private _mobileDatabaseLocation As String

    <DataMember()>
    Public Property UseExternalSyncService As Boolean
        Get
            Return _useExternalSyncService
        End Get
        Set(value As Boolean)
            If (_useExternalSyncService = value) Then
                Return
            End If

            ChangeTracker.RecordOriginalValue("UseExternalSyncService", _useExternalSyncService)
            _useExternalSyncService = value
            OnPropertyChanged("UseExternalSyncService")
        End Set
    End Property
    Private _useExternalSyncService As Boolean


#Region "INotifyPropertyChanged"
    ''' <summary>
    ''' Shared final step of every scalar setter. For example, editing an Unchanged record makes it
    ''' Modified, while editing an Added record leaves it Added and a Deleted one stays Deleted. The
    ''' tracker state is updated before listeners are notified.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanged(propertyName As String)
        If (ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted) Then
            ChangeTracker.State = ObjectState.Modified
        End If
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Raises the event without touching the tracker state, so the record is not marked Modified;
    ''' nothing in this class calls it.
    ''' </summary>
    Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Private, but it implements INotifyPropertyChanged.PropertyChanged, so listeners subscribe
    ''' through the interface.
    ''' </summary>
    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
#End Region

#Region "Change Tracking"

    ''' <summary>
    ''' Marked as a data member, so the tracker travels with the entity through
    ''' DataContractSerializer; the NonSerialized field below only affects binary formatting.
    ''' </summary>
    <DataMember()>
    Public Property ChangeTracker As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
        Get
            ' Lazily creates a tracker the first time any code touches ChangeTracker, so setters
            ' never see Nothing; the handler is attached at the same moment so no move to Deleted
            ' goes unhandled.
            If (_changeTracker Is Nothing) Then
                _changeTracker = New ObjectChangeTracker()
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            Return _changeTracker
        End Get
        Set(value As ObjectChangeTracker)
            ' Detaches from the old tracker before swapping, so a replaced tracker no longer
            ' reaches this entity and no tracker gets two subscriptions. Setting Nothing leaves
            ' the field empty until the next get creates a fresh tracker.
            If (_changeTracker IsNot Nothing) Then
                RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            _changeTracker = value
            If (_changeTracker IsNot Nothing) Then
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
        End Set
    End Property

    <NonSerialized>
    Private _changeTracker As ObjectChangeTracker

    ''' <summary>
    ''' On a move to Deleted it calls ClearNavigationProperties, which does nothing in this class.
    ''' </summary>
    Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
        If (e.NewState = ObjectState.Deleted) Then
            ClearNavigationProperties()
        End If
    End Sub

    ''' <summary>
    ''' True only between OnDeserializing and OnDeserialized; subclasses can read it, only this
    ''' class can set it, and nothing here reads it.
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
    Public Sub OnDeserializingMethod(context As StreamingContext)
        IsDeserializing = True
    End Sub

    ''' <summary>
    ''' Runs after all members are read, so the restored entity starts tracked and its key is fixed
    ''' unless its state is Added.
    ''' </summary>
    <OnDeserialized()>
    Public Sub OnDeserializedMethod(context As StreamingContext)
        IsDeserializing = False
        ChangeTracker.ChangeTrackingEnabled = True
    End Sub

    ''' <summary>
    ''' Empty hook run on a move to Deleted; this entity has no navigation properties, so nothing is
    ''' cleared unless a subclass overrides it.
    ''' </summary>
    Protected Overridable Sub ClearNavigationProperties()

    End Sub

#End Region

End Class

End Namespace
