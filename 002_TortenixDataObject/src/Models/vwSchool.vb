' Models one school record as a serializable data-contract entity whose edits are tracked so they
' can be saved later. Every property setter follows the same path. It compares the old and new
' values, hands the old value to the shared ObjectChangeTracker, stores the new one, then calls
' OnPropertyChanged, which marks the tracker Modified unless the object is Added or Deleted and
' raises PropertyChanged. The tracker is created lazily on first access and is watched, so a move
' to Deleted triggers ClearNavigationProperties. The IObjectWithChangeTracker members expose the
' key, the list of data-bound contact fields and a deep copy, and deserialization callbacks
' bracket loading with a flag and re-enable tracking.
Imports System.ComponentModel
Imports System.IO
Imports System.Runtime.Serialization

Namespace Models

	''' <summary>
	''' Serializable lets field-based formatters handle the type. DataContract with IsReference set
	''' makes DataContractSerializer write each instance once and refer back to it after that, so an
	''' object reached twice, or through a cycle, comes back as one shared instance instead of
	''' duplicates.
	''' </summary>
	<Serializable>
	<DataContract(IsReference:=True)>
	Public Class vwSchool
		Implements IObjectWithChangeTracker
		Implements INotifyPropertyChanged

		''' <summary>
		''' The key is read straight from the SchoolID backing field, so it changes whenever
		''' SchoolID is set, and reading it records nothing with the tracker.
		''' </summary>
		Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
			Return _schoolID
		End Function

		Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
			Return ""
		End Function

		''' <summary>
		''' Builds a new list on each call, so a caller may add or remove names without affecting
		''' later calls. It holds 25 names: the eight contact fields for each of the primary,
		''' secondary and third contact, plus SLAAgreedDate. The address, billing and lookup
		''' properties are not included. Each name matches a property of this class exactly, so the
		''' strings can serve as binding paths or reflection lookups.
		''' </summary>
		Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
			Dim properties As New List(Of String)
			properties.Add("PrimaryContactDsc")
			properties.Add("PrimaryContactID")
			properties.Add("PrimaryContactTitle")
			properties.Add("PrimaryContactFirstName")
			properties.Add("PrimaryContactLastName")
			properties.Add("PrimaryContactEmail")
			properties.Add("PrimaryContactTelNo")
			properties.Add("PrimaryContactMobile")
			properties.Add("SecondaryContactDsc")
			properties.Add("SecondaryContactID")
			properties.Add("SecondaryContactTitle")
			properties.Add("SecondaryContactFirstName")
			properties.Add("SecondaryContactLastName")
			properties.Add("SecondaryContactEmail")
			properties.Add("SecondaryContactTelNo")
			properties.Add("SecondaryContactMobile")
			properties.Add("ThirdContactDsc")
			properties.Add("ThirdContactID")
			properties.Add("ThirdContactTitle")
			properties.Add("ThirdContactFirstName")
			properties.Add("ThirdContactLastName")
			properties.Add("ThirdContactEmail")
			properties.Add("ThirdContactTelNo")
			properties.Add("ThirdContactMobile")
			properties.Add("SLAAgreedDate")
			Return properties
		End Function

		''' <summary>
		''' Returns Nothing for every foreign key name, so callers get no parent type from this
		''' entity. The name is lowered first, so ForeignKeyPropertyName must not be Nothing or the
		''' call throws.
		''' </summary>
		Public Function GetParentEntityType(ByVal ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
			Dim foreignKeyName As String = ForeignKeyPropertyName.ToLower()
			Return Nothing
		End Function

		Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
			Return ""
		End Function

		''' <summary>
		''' Reports False for every entity, so no child is ever added through this entity. Entity
		''' must not be Nothing, since GetType is called on it before returning.
		''' </summary>
		Public Function AddEntityToCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
			Dim entityType As Type = Entity.GetType()
			Return False
		End Function

		''' <summary>
		''' Mirrors AddEntityToCollection: it returns False for every entity, and Entity must not be
		''' Nothing.
		''' </summary>
		Public Function RemoveEntityFromCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
			Dim entityType As Type = Entity.GetType()
			Return False
		End Function

		''' <summary>
		''' Makes a deep copy by writing this object to memory with DataContractSerializer and
		''' reading it back. Only DataMember properties, including ChangeTracker, are carried over,
		''' so the copy's tracker comes from the serialized data rather than being shared with this
		''' object. The copy starts with no PropertyChanged subscribers. Reading back also runs the
		''' OnDeserializing and OnDeserialized callbacks on the copy.
		''' </summary>
		Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
			Dim serializer As New DataContractSerializer(GetType(vwSchool))
			Using stream As New MemoryStream()
				serializer.WriteObject(stream, Me)
				' The stream must be rewound after writing; otherwise ReadObject would start at
				' the end of the data and find nothing to read.
				stream.Position = 0
				Return CType(serializer.ReadObject(stream), vwSchool)
			End Using
		End Function

		#Region "Primitive Properties"

		''' <summary>
		''' Every primitive property below has the same shape: a private backing field, a DataMember
		''' attribute on the property, a plain getter, and a setter that does nothing when the value
		''' is unchanged. Because the attribute is on the property and not the field,
		''' DataContractSerializer goes through the setter when loading, so the tracker and
		''' OnPropertyChanged are involved in loading too.
		''' </summary>
		Private _dFENumber As String
		<DataMember>
		Public Property DFENumber() As String
			Get
				Return _dFENumber
			End Get
			Set(ByVal value As String)
				' Object.Equals boxes both values and compares them by value, so for strings the
				' check is ordinal and case-sensitive. Changing "smith" to "Smith" counts as a
				' change, while assigning the same text again records nothing and raises no event.
				If Not Object.Equals(_dFENumber, value) Then
					' The old value is handed to the tracker before the field is overwritten; if
					' these two lines were swapped, the new value would be recorded as the
					' original.
					ChangeTracker.RecordOriginalValue("DFENumber", _dFENumber)
					_dFENumber = value
					' OnPropertyChanged runs last, so listeners that read DFENumber in their
					' handler already see the new value.
					OnPropertyChanged("DFENumber")
				End If
			End Set
		End Property

		Private _financialCode As String
		<DataMember>
		Public Property FinancialCode() As String
			Get
				Return _financialCode
			End Get
			Set(ByVal value As String)
				If Not Object.Equals(_financialCode, value) Then
					ChangeTracker.RecordOriginalValue("FinancialCode", _financialCode)
					_financialCode = value
					OnPropertyChanged("FinancialCode")
				End If
			End Set
		End Property

		Private _billingMethod As String
		<DataMember>
		Public Property BillingMethod() As String
			Get
				Return _billingMethod
			End Get
			Set(ByVal value As String)
				If Not Object.Equals(_billingMethod, value) Then
					ChangeTracker.RecordOriginalValue("BillingMethod", _billingMethod)
					_billingMethod = value
					OnPropertyChanged("BillingMethod")
				End If
			End Set
		End Property

		Private _pupilCount As Integer
		<DataMember>
		Public Property PupilCount() As Integer
			Get
				Return _pupilCount
			End Get
			Set(ByVal value As Integer)
				' Integers compare by value, so changing PupilCount from 30 to 31 records 30 as
				' the original and raises PupilCount, while setting 31 again stops here.
				If Not Object.Equals(_pupilCount, value) Then
					ChangeTracker.RecordOriginalValue("PupilCount", _pupilCount)
					_pupilCount = value
					OnPropertyChanged("PupilCount")
				End If
			End Set
		End Property

		Private _contactName As String
		<DataMember>
		Public Property ContactName() As String
			Get
				Return _contactName
			End Get
			Set(ByVal value As String)
				If Not Object.Equals(_contactName, value) Then
					ChangeTracker.RecordOriginalValue("ContactName", _contactName)
					_contactName = value
					OnPropertyChanged("ContactName")
				End If
			End Set
		End Property

		Private _email As String
		<DataMember>
		Public Property Email() As String
			Get
				Return _email
			End Get
			Set(ByVal value As String)
				If Not Object.Equals(_email, value) Then
					ChangeTracker.RecordOriginalValue("Email", _email)
					_email = value
					OnPropertyChanged("Email")
				End If
			End Set
		End Property

		Private _webSiteURL As String
		<DataMember>
		Public Property WebSiteURL() As String
			Get
				Return _webSiteURL
			End Get
			Set(ByVal value As String)
				If Not Object.Equals(_webSiteURL, value) Then
					ChangeTracker.RecordOriginalValue("WebSiteURL", _webSiteURL)
					_webSiteURL = value
					OnPropertyChanged("WebSiteURL")
				End If
			End Set
		End Property

		Private _landLine1 As String
		<DataMember>
		Public Property LandLine1() As String
			Get
				Return _landLine1
			End Get
			Set(ByVal value As String)
				If Not Object.Equals(_landLine1, value) Then
					ChangeTracker.RecordOriginalValue("LandLine1", _landLine1)
					_landLine1 = value
					OnPropertyChanged("LandLine1")
				End If
			End Set
		End Property

		Private _landLine2 As String
		<DataMember>
		Public Property LandLine2() As String
			Get
				Return _landLine2
			End Get
			Set(ByVal value As String)
				If Not Object.Equals(_landLine2, value) Then
					ChangeTracker.RecordOriginalValue("LandLine2", _landLine2)
					_landLine2 = value
					OnPropertyChanged("LandLine2")
				End If
			End Set
		End Property

		Private _mobile1 As String
		<DataMember>
		Public Property Mobile1() As String
			Get
				Return _mobile1
			End Get
			Set(ByVal value As String)
				If Not Object.Equals(_mobile1, value) Then
					ChangeTracker.RecordOriginalValue("Mobile1", _mobile1)
					_mobile1 = value
					OnPropertyChanged("Mobile1")
				End If
			End Set
		End Property

		Private _mobile2 As String
		<DataMember>
		Public Property Mobile2() As String
			Get
				Return _mobile2
			End Get
			Set(ByVal value As String)
				If Not Object.Equals(_mobile2, value) Then
					ChangeTracker.RecordOriginalValue("Mobile2", _mobile2)
					_mobile2 = value
					OnPropertyChanged("Mobile2")
				End If
			End Set
		End Property

		Private _faxNo As String
		<DataMember>
		Public Property FaxNo() As String
			Get
				Return _faxNo
			End Get
			Set(ByVal value As String)
				If Not Object.Equals(_faxNo, value) Then
					ChangeTracker.RecordOriginalValue("FaxNo", _faxNo)
					_faxNo = value
					OnPropertyChanged("FaxNo")
				End If
			End Set
		End Property

		Private _addressLine1 As String
		<DataMember>
		Public Property AddressLine1() As String
			Get
				Return _addressLine1
			End Get
			Set(ByVal value As String)
				If Not Object.Equals(_addressLine1, value) Then
					ChangeTracker.RecordOriginalValue("AddressLine1", _addressLine1)
					_addressLine1 = value
					OnPropertyChanged("AddressLine1")
				End If
			End Set
		End Property

		Private _addressLine2 As String
		<DataMember>
		Public Property AddressLine2() As String
			Get
				Return _addressLine2
			End Get
			Set(ByVal value As String)
				If Not Object.Equals(_addressLine2, value) Then
					ChangeTracker.RecordOriginalValue("AddressLine2", _addressLine2)
					_addressLine2 = value
					OnPropertyChanged("AddressLine2")
				End If
			End Set
		End Property

		Private _town As String
		<DataMember>
		Public Property Town() As String
			Get
				Return _town
			End Get
			Set(ByVal value As String)
				If Not Object.Equals(_town, value) Then
					ChangeTracker.RecordOriginalValue("Town", _town)
					_town = value
					OnPropertyChanged("Town")
				End If
			End Set
		End Property

		Private _county As String
		<DataMember>
		Public Property County() As String
			Get
				Return _county
			End Get
			Set(ByVal value As String)
				If Not Object.Equals(_county, value) Then
					ChangeTracker.RecordOriginalValue("County", _county)
					_county = value
					OnPropertyChanged("County")
				End If
			End Set
		End Property

		Private _postCode As String
		<DataMember>
		Public Property PostCode() As String
			Get
				Return _postCode
			End Get
			Set(ByVal value As String)
				If Not Object.Equals(_postCode, value) Then
					ChangeTracker.RecordOriginalValue("PostCode", _postCode)
					_postCode = value
					OnPropertyChanged("PostCode")
				End If
			End Set
		End Property

		Private _country As String
		<DataMember>
		Public Property Country() As String
			Get
				Return _country
			End Get
			Set(ByVal value As String)
				If Not Object.Equals(_country, value) Then
					ChangeTracker.RecordOriginalValue("Country", _country)
					_country = value
					OnPropertyChanged("Country")
				End If
			End Set
		End Property

		Private _createdDate As Date
		<DataMember>
		Public Property CreatedDate() As Date
			Get
				Return _createdDate
			End Get
			Set(ByVal value As Date)
				' Date values compare by their ticks alone. Two dates that mark the same moment
				' but differ only in Kind count as equal, so the change is not recorded or raised.
				If Not Object.Equals(_createdDate, value) Then
					ChangeTracker.RecordOriginalValue("CreatedDate", _createdDate)
					_createdDate = value
					OnPropertyChanged("CreatedDate")
				End If
			End Set
		End Property

		Private _areaDsc As String
		<DataMember>
		Public Property AreaDsc() As String
			Get
				Return _areaDsc
			End Get
			Set(ByVal value As String)
				If Not Object.Equals(_areaDsc, value) Then
					ChangeTracker.RecordOriginalValue("AreaDsc", _areaDsc)
					_areaDsc = value
					OnPropertyChanged("AreaDsc")
				End If
			End Set
		End Property

		Private _departmentDsc As String
		<DataMember>
		Public Property DepartmentDsc() As String
			Get
				Return _departmentDsc
			End Get
			Set(ByVal value As String)
				If Not Object.Equals(_departmentDsc, value) Then
					ChangeTracker.RecordOriginalValue("DepartmentDsc", _departmentDsc)
					_departmentDsc = value
					OnPropertyChanged("DepartmentDsc")
				End If
			End Set
		End Property

		Private _schoolTypeDsc As String
		<DataMember>
		Public Property SchoolTypeDsc() As String
			Get
				Return _schoolTypeDsc
			End Get
			Set(ByVal value As String)
				If Not Object.Equals(_schoolTypeDsc, value) Then
					ChangeTracker.RecordOriginalValue("SchoolTypeDsc", _schoolTypeDsc)
					_schoolTypeDsc = value
					OnPropertyChanged("SchoolTypeDsc")
				End If
			End Set
		End Property

		Private _fundingDsc As String
		<DataMember>
		Public Property FundingDsc() As String
			Get
				Return _fundingDsc
			End Get
			Set(ByVal value As String)
				If Not Object.Equals(_fundingDsc, value) Then
					ChangeTracker.RecordOriginalValue("FundingDsc", _fundingDsc)
					_fundingDsc = value
					OnPropertyChanged("FundingDsc")
				End If
			End Set
		End Property

		Private _allocatedHours As Single
		<DataMember>
		Public Property AllocatedHours() As Single
			Get
				Return _allocatedHours
			End Get
			Set(ByVal value As Single)
				' Single.Equals treats NaN as equal to NaN, so assigning NaN to AllocatedHours
				' twice records only the first change. 7.5 and 7.50 are the same Single and
				' likewise count as no change.
				If Not Object.Equals(_allocatedHours, value) Then
					ChangeTracker.RecordOriginalValue("AllocatedHours", _allocatedHours)
					_allocatedHours = value
					OnPropertyChanged("AllocatedHours")
				End If
			End Set
		End Property

		Private _primaryContactDsc As String
		<DataMember>
		Public Property PrimaryContactDsc() As String
			Get
				Return _primaryContactDsc
			End Get
			Set(ByVal value As String)
				If Not Object.Equals(_primaryContactDsc, value) Then
					ChangeTracker.RecordOriginalValue("PrimaryContactDsc", _primaryContactDsc)
					_primaryContactDsc = value
					OnPropertyChanged("PrimaryContactDsc")
				End If
			End Set
		End Property

		Private _primaryContactID As Guid?
		<DataMember>
		Public Property PrimaryContactID() As Guid?
			Get
				Return _primaryContactID
			End Get
			Set(ByVal value As Guid?)
				' For nullable Guids, Nothing equals Nothing and differs from any value. Clearing
				' a contact ID that is already Nothing records nothing, while clearing one that
				' holds a Guid records that Guid as the original.
				If Not Object.Equals(_primaryContactID, value) Then
					ChangeTracker.RecordOriginalValue("PrimaryContactID", _primaryContactID)
					_primaryContactID = value
					OnPropertyChanged("PrimaryContactID")
				End If
			End Set
		End Property

		Private _primaryContactTitle As String
		<DataMember>
		Public Property PrimaryContactTitle() As String
			Get
				Return _primaryContactTitle
			End Get
			Set(ByVal value As String)
				If Not Object.Equals(_primaryContactTitle, value) Then
					ChangeTracker.RecordOriginalValue("PrimaryContactTitle", _primaryContactTitle)
					_primaryContactTitle = value
					OnPropertyChanged("PrimaryContactTitle")
				End If
			End Set
		End Property

		Private _primaryContactFirstName As String
		<DataMember>
		Public Property PrimaryContactFirstName() As String
			Get
				Return _primaryContactFirstName
			End Get
			Set(ByVal value As String)
				If Not Object.Equals(_primaryContactFirstName, value) Then
					ChangeTracker.RecordOriginalValue("PrimaryContactFirstName", _primaryContactFirstName)
					_primaryContactFirstName = value
					OnPropertyChanged("PrimaryContactFirstName")
				End If
			End Set
		End Property

		Private _primaryContactLastName As String
		<DataMember>
		Public Property PrimaryContactLastName() As String
			Get
				Return _primaryContactLastName
			End Get
			Set(ByVal value As String)
				If Not Object.Equals(_primaryContactLastName, value) Then
					ChangeTracker.RecordOriginalValue("PrimaryContactLastName", _primaryContactLastName)
					_primaryContactLastName = value
					OnPropertyChanged("PrimaryContactLastName")
				End If
			End Set
		End Property

		Private _primaryContactEmail As String
		<DataMember>
		Public Property PrimaryContactEmail() As String
			Get
				Return _primaryContactEmail
			End Get
			Set(ByVal value As String)
				If Not Object.Equals(_primaryContactEmail, value) Then
					ChangeTracker.RecordOriginalValue("PrimaryContactEmail", _primaryContactEmail)
					_primaryContactEmail = value
					OnPropertyChanged("PrimaryContactEmail")
				End If
			End Set
		End Property

		Private _primaryContactTelNo As String
		<DataMember>
		Public Property PrimaryContactTelNo() As String
			Get
				Return _primaryContactTelNo
			End Get
			Set(ByVal value As String)
				If Not Object.Equals(_primaryContactTelNo, value) Then
					ChangeTracker.RecordOriginalValue("PrimaryContactTelNo", _primaryContactTelNo)
					_primaryContactTelNo = value
					OnPropertyChanged("PrimaryContactTelNo")
				End If
			End Set
		End Property

		Private _primaryContactMobile As String
		<DataMember>
		Public Property PrimaryContactMobile() As String
			Get
				Return _primaryContactMobile
			End Get
			Set(ByVal value As String)
				If Not Object.Equals(_primaryContactMobile, value) Then
					ChangeTracker.RecordOriginalValue("PrimaryContactMobile", _primaryContactMobile)
					_primaryContactMobile = value
					OnPropertyChanged("PrimaryContactMobile")
				End If
			End Set
		End Property

		Private _secondaryContactDsc As String
		<DataMember>
		Public Property SecondaryContactDsc() As String
			Get
				Return _secondaryContactDsc
			End Get
			Set(ByVal value As String)
				If Not Object.Equals(_secondaryContactDsc, value) Then
					ChangeTracker.RecordOriginalValue("SecondaryContactDsc", _secondaryContactDsc)
					_secondaryContactDsc = value
					OnPropertyChanged("SecondaryContactDsc")
				End If
			End Set
		End Property

		Private _secondaryContactID As Guid?
		<DataMember>
		Public Property SecondaryContactID() As Guid?
			Get
				Return _secondaryContactID
			End Get
			Set(ByVal value As Guid?)
				If Not Object.Equals(_secondaryContactID, value) Then
					ChangeTracker.RecordOriginalValue("SecondaryContactID", _secondaryContactID)
					_secondaryContactID = value
					OnPropertyChanged("SecondaryContactID")
				End If
			End Set
		End Property

		Private _secondaryContactTitle As String
		<DataMember>
		Public Property SecondaryContactTitle() As String
			Get
				Return _secondaryContactTitle
			End Get
			Set(ByVal value As String)
				If Not Object.Equals(_secondaryContactTitle, value) Then
					ChangeTracker.RecordOriginalValue("SecondaryContactTitle", _secondaryContactTitle)
					_secondaryContactTitle = value
					OnPropertyChanged("SecondaryContactTitle")
				End If
			End Set
		End Property

		Private _secondaryContactFirstName As String
		<DataMember>
		Public Property SecondaryContactFirstName() As String
			Get
				Return _secondaryContactFirstName
			End Get
			Set(ByVal value As String)
				If Not Object.Equals(_secondaryContactFirstName, value) Then
					ChangeTracker.RecordOriginalValue("SecondaryContactFirstName", _secondaryContactFirstName)
					_secondaryContactFirstName = value
					OnPropertyChanged("SecondaryContactFirstName")
				End If
			End Set
		End Property

		Private _secondaryContactLastName As String
		<DataMember>
		Public Property SecondaryContactLastName() As String
			Get
				Return _secondaryContactLastName
			End Get
			Set(ByVal value As String)
				If Not Object.Equals(_secondaryContactLastName, value) Then
					ChangeTracker.RecordOriginalValue("SecondaryContactLastName", _secondaryContactLastName)
					_secondaryContactLastName = value
					OnPropertyChanged("SecondaryContactLastName")
				End If
			End Set
		End Property

		Private _secondaryContactEmail As String
		<DataMember>
		Public Property SecondaryContactEmail() As String
			Get
				Return _secondaryContactEmail
			End Get
			Set(ByVal value As String)
				If Not Object.Equals(_secondaryContactEmail, value) Then
					ChangeTracker.RecordOriginalValue("SecondaryContactEmail", _secondaryContactEmail)
					_secondaryContactEmail = value
					OnPropertyChanged("SecondaryContactEmail")
				End If
			End Set
		End Property

		Private _secondaryContactTelNo As String
		<DataMember>
		Public Property SecondaryContactTelNo() As String
			Get
				Return _secondaryContactTelNo
			End Get
			Set(ByVal value As String)
				If Not Object.Equals(_secondaryContactTelNo, value) Then
					ChangeTracker.RecordOriginalValue("SecondaryContactTelNo", _secondaryContactTelNo)
					_secondaryContactTelNo = value
					OnPropertyChanged("SecondaryContactTelNo")
				End If
			End Set
		End Property

		Private _secondaryContactMobile As String
		<DataMember>
		Public Property SecondaryContactMobile() As String
			Get
				Return _secondaryContactMobile
			End Get
			Set(ByVal value As String)
				If Not Object.Equals(_secondaryContactMobile, value) Then
					ChangeTracker.RecordOriginalValue("SecondaryContactMobile", _secondaryContactMobile)
					_secondaryContactMobile = value
					OnPropertyChanged("SecondaryContactMobile")
				End If
			End Set
		End Property

		Private _thirdContactDsc As String
		<DataMember>
		Public Property ThirdContactDsc() As String
			Get
				Return _thirdContactDsc
			End Get
			Set(ByVal value As String)
				If Not Object.Equals(_thirdContactDsc, value) Then
					ChangeTracker.RecordOriginalValue("ThirdContactDsc", _thirdContactDsc)
					_thirdContactDsc = value
					OnPropertyChanged("ThirdContactDsc")
				End If
			End Set
		End Property

		Private _thirdContactID As Guid?
		<DataMember>
		Public Property ThirdContactID() As Guid?
			Get
				Return _thirdContactID
			End Get
			Set(ByVal value As Guid?)
				If Not Object.Equals(_thirdContactID, value) Then
					ChangeTracker.RecordOriginalValue("ThirdContactID", _thirdContactID)
					_thirdContactID = value
					OnPropertyChanged("ThirdContactID")
				End If
			End Set
		End Property

		Private _thirdContactTitle As String
		<DataMember>
		Public Property ThirdContactTitle() As String
			Get
				Return _thirdContactTitle
			End Get
			Set(ByVal value As String)
				If Not Object.Equals(_thirdContactTitle, value) Then
					ChangeTracker.RecordOriginalValue("ThirdContactTitle", _thirdContactTitle)
					_thirdContactTitle = value
					OnPropertyChanged("ThirdContactTitle")
				End If
			End Set
		End Property

		Private _thirdContactFirstName As String
		<DataMember>
		Public Property ThirdContactFirstName() As String
			Get
				Return _thirdContactFirstName
			End Get
			Set(ByVal value As String)
				If Not Object.Equals(_thirdContactFirstName, value) Then
					ChangeTracker.RecordOriginalValue("ThirdContactFirstName", _thirdContactFirstName)
					_thirdContactFirstName = value
					OnPropertyChanged("ThirdContactFirstName")
				End If
			End Set
		End Property

		Private _thirdContactLastName As String
		<DataMember>
		Public Property ThirdContactLastName() As String
			Get
				Return _thirdContactLastName
			End Get
			Set(ByVal value As String)
				If Not Object.Equals(_thirdContactLastName, value) Then
					ChangeTracker.RecordOriginalValue("ThirdContactLastName", _thirdContactLastName)
					_thirdContactLastName = value
					OnPropertyChanged("ThirdContactLastName")
				End If
			End Set
		End Property

		Private _thirdContactEmail As String
		<DataMember>
		Public Property ThirdContactEmail() As String
			Get
				Return _thirdContactEmail
			End Get
			Set(ByVal value As String)
				If Not Object.Equals(_thirdContactEmail, value) Then
					ChangeTracker.RecordOriginalValue("ThirdContactEmail", _thirdContactEmail)
					_thirdContactEmail = value
					OnPropertyChanged("ThirdContactEmail")
				End If
			End Set
		End Property

		Private _thirdContactTelNo As String
		<DataMember>
		Public Property ThirdContactTelNo() As String
			Get
				Return _thirdContactTelNo
			End Get
			Set(ByVal value As String)
				If Not Object.Equals(_thirdContactTelNo, value) Then
					ChangeTracker.RecordOriginalValue("ThirdContactTelNo", _thirdContactTelNo)
					_thirdContactTelNo = value
					OnPropertyChanged("ThirdContactTelNo")
				End If
			End Set
		End Property

		Private _thirdContactMobile As String
		<DataMember>
		Public Property ThirdContactMobile() As String
			Get
				Return _thirdContactMobile
			End Get
			Set(ByVal value As String)
				If Not Object.Equals(_thirdContactMobile, value) Then
					ChangeTracker.RecordOriginalValue("ThirdContactMobile", _thirdContactMobile)
					_thirdContactMobile = value
					OnPropertyChanged("ThirdContactMobile")
				End If
			End Set
		End Property

		''' <summary>
		''' EntityKey returns this field, so changing SchoolID changes the key the entity reports,
		''' and the old key is recorded with the tracker like any other property value.
		''' </summary>
		Private _schoolID As Guid
		<DataMember>
		Public Property SchoolID() As Guid
			Get
				Return _schoolID
			End Get
			Set(ByVal value As Guid)
				If Not Object.Equals(_schoolID, value) Then
					ChangeTracker.RecordOriginalValue("SchoolID", _schoolID)
					_schoolID = value
					OnPropertyChanged("SchoolID")
				End If
			End Set
		End Property

		''' <summary>
		''' Area, Department, Funding, ProvisionType and SchoolType are Guids that cannot be
		''' Nothing, unlike the contact IDs. Several sit beside text fields such as AreaDsc and
		''' DepartmentDsc. Each is tracked on its own, so setting one does not update its partner.
		''' </summary>
		Private _area As Guid
		<DataMember>
		Public Property Area() As Guid
			Get
				Return _area
			End Get
			Set(ByVal value As Guid)
				If Not Object.Equals(_area, value) Then
					ChangeTracker.RecordOriginalValue("Area", _area)
					_area = value
					OnPropertyChanged("Area")
				End If
			End Set
		End Property

		Private _department As Guid
		<DataMember>
		Public Property Department() As Guid
			Get
				Return _department
			End Get
			Set(ByVal value As Guid)
				If Not Object.Equals(_department, value) Then
					ChangeTracker.RecordOriginalValue("Department", _department)
					_department = value
					OnPropertyChanged("Department")
				End If
			End Set
		End Property

		Private _funding As Guid
		<DataMember>
		Public Property Funding() As Guid
			Get
				Return _funding
			End Get
			Set(ByVal value As Guid)
				If Not Object.Equals(_funding, value) Then
					ChangeTracker.RecordOriginalValue("Funding", _funding)
					_funding = value
					OnPropertyChanged("Funding")
				End If
			End Set
		End Property

		Private _provisionType As Guid
		<DataMember>
		Public Property ProvisionType() As Guid
			Get
				Return _provisionType
			End Get
			Set(ByVal value As Guid)
				If Not Object.Equals(_provisionType, value) Then
					ChangeTracker.RecordOriginalValue("ProvisionType", _provisionType)
					_provisionType = value
					OnPropertyChanged("ProvisionType")
				End If
			End Set
		End Property

		Private _schoolType As Guid
		<DataMember>
		Public Property SchoolType() As Guid
			Get
				Return _schoolType
			End Get
			Set(ByVal value As Guid)
				If Not Object.Equals(_schoolType, value) Then
					ChangeTracker.RecordOriginalValue("SchoolType", _schoolType)
					_schoolType = value
					OnPropertyChanged("SchoolType")
				End If
			End Set
		End Property

		Private _sLAAgreedDate As Date?
		<DataMember>
		Public Property SLAAgreedDate() As Date?
			Get
				Return _sLAAgreedDate
			End Get
			Set(ByVal value As Date?)
				' SLAAgreedDate is the only property outside the three contact groups that
				' GetDataboundProperties lists.
				If Not Object.Equals(_sLAAgreedDate, value) Then
					ChangeTracker.RecordOriginalValue("SLAAgreedDate", _sLAAgreedDate)
					_sLAAgreedDate = value
					OnPropertyChanged("SLAAgreedDate")
				End If
			End Set
		End Property

		Private _accountNo As String
		<DataMember>
		Public Property AccountNo() As String
			Get
				Return _accountNo
			End Get
			Set(ByVal value As String)
				If Not Object.Equals(_accountNo, value) Then
					ChangeTracker.RecordOriginalValue("AccountNo", _accountNo)
					_accountNo = value
					OnPropertyChanged("AccountNo")
				End If
			End Set
		End Property

		Private _archive As Boolean
		<DataMember>
		Public Property Archive() As Boolean
			Get
				Return _archive
			End Get
			Set(ByVal value As Boolean)
				' Booleans compare by value as well, so each real toggle of Archive calls the
				' tracker and raises the event, while reassigning the current value does neither.
				If Not Object.Equals(_archive, value) Then
					ChangeTracker.RecordOriginalValue("Archive", _archive)
					_archive = value
					OnPropertyChanged("Archive")
				End If
			End Set
		End Property

		#End Region

		''' <summary>
		''' Decides the tracker state for a scalar edit. An object already Added stays Added and one
		''' already Deleted stays Deleted, while any other state becomes Modified. For example, a
		''' record in neither state whose Town goes from "A" to "B" becomes Modified and raises
		''' PropertyChanged with "Town"; the same edit on an Added record leaves it Added.
		''' </summary>
		Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
			If (ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted) Then
				ChangeTracker.State = ObjectState.Modified
			End If
			' The event is raised after the state update, so a handler that checks
			' ChangeTracker.State already sees Modified.
			RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
		End Sub

		''' <summary>
		''' Raises PropertyChanged without touching the tracker state, so notifications sent through
		''' this method never mark the object Modified.
		''' </summary>
		Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As String)
			RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
		End Sub

		''' <summary>
		''' The event is Private, so handlers can only be attached through an INotifyPropertyChanged
		''' reference, which is how data binding reaches it.
		''' </summary>
		Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

		''' <summary>
		''' NonSerialized affects field-based formatters that honor Serializable. They skip the
		''' tracker, leaving it Nothing after loading until the getter creates a new one.
		''' DataContractSerializer ignores this field and uses the ChangeTracker property instead.
		''' </summary>
		<NonSerialized()>
		Private _changeTracker As ObjectChangeTracker
		<DataMember>
		Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
			Get
				' Lazy creation gives every setter and OnPropertyChanged a tracker, even on an
				' object that was never given one or whose tracker was set to Nothing. The handler
				' is attached at the same moment, so deletions on the new tracker are observed.
				If _changeTracker Is Nothing Then
					_changeTracker = New ObjectChangeTracker()
					AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
				End If
				Return _changeTracker
			End Get
			Set(ByVal value As ObjectChangeTracker)
				' Detaching from the previous tracker before replacing it stops the old tracker
				' from calling back into this object when its own state changes later. Reattaching
				' to the new one keeps the deletion hook in place. During data-contract loading,
				' the incoming tracker arrives through this setter, so it replaces any tracker the
				' getter created for setters that ran before it.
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
		''' Runs when the tracker raises ObjectStateChanging. Only a move to Deleted has an effect,
		''' which is to clear the navigation properties; a move to any other state is ignored.
		''' </summary>
		Private Sub HandleObjectStateChanging(ByVal sender As Object, ByVal e As ObjectStateChangingEventArgs)
			If (e.NewState = ObjectState.Deleted) Then
				ClearNavigationProperties()
			End If
		End Sub

		''' <summary>
		''' True only between the OnDeserializing and OnDeserialized callbacks. The setter is
		''' Private, so only those callbacks change it, while derived classes can read it to tell
		''' whether a setter call is part of loading.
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
		''' Runs before any DataMember is set during loading, so the flag is already True when the
		''' property setters execute.
		''' </summary>
		<OnDeserializing()>
		Public Sub OnDeserializingMethod(ByVal context As StreamingContext)
			IsDeserializing = True
		End Sub

		''' <summary>
		''' Runs after all members are loaded. The flag is cleared first, then tracking is switched
		''' on for the tracker now held: the one loaded from the stream if it was there, or one the
		''' getter creates here if not.
		''' </summary>
		<OnDeserialized()>
		Public Sub OnDeserializedMethod(ByVal context As StreamingContext)
			IsDeserializing = False
			ChangeTracker.ChangeTrackingEnabled = True
		End Sub

		''' <summary>
		''' Called when the tracker moves to Deleted. In this class it does nothing, and a derived
		''' class can override it to clear whatever navigation properties it adds.
		''' </summary>
		Protected Overridable Sub ClearNavigationProperties()
		End Sub

	End Class
End Namespace
