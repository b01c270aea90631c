' Holds one flat record of personal, contact, address, employment, pay and check fields as a
' serializable object whose edits are change-tracked. Every property setter compares the incoming
' value with the stored one. On a real change it records the old value with ChangeTracker, stores
' the new value and calls OnPropertyChanged, which promotes the tracker state to Modified and
' raises PropertyChanged. ChangeTracker is created lazily and wired to HandleObjectStateChanging
' so that a move to Deleted clears navigation properties. The IObjectWithChangeTracker members
' expose TeacherID as the key and a fixed list of databound property names, and report no parent
' types or child collections. Clone deep-copies through a DataContractSerializer round trip, and
' the deserialization hooks switch tracking on once the members are restored.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports System.IO

Namespace Models
''' <summary>
''' IsReference:=True makes DataContractSerializer write each object once and refer to repeats by
''' id, so shared or circular references keep their shape in Clone. Serializable lets field-based
''' formatters handle the type, and for those the NonSerialized _changeTracker field is left out.
''' Every DataMember property below follows one tracked-setter pattern, so a property added by hand
''' must copy it or its edits will not be recorded or raise PropertyChanged.
''' </summary>
<DataContract(IsReference:=True)>
<Serializable()> _
Public Class vwTeacher
    Implements IObjectWithChangeTracker, INotifyPropertyChanged
    #Region "Primitive Properties"

    ''' <summary>
    ''' DataMember sits on the property, not the backing field, so DataContractSerializer reads
    ''' through the getter and writes back through this setter on deserialization. For example,
    ''' changing Title from "Mr" to "Dr" records ("Title", "Mr"), stores "Dr", marks the object
    ''' Modified unless it is Added or Deleted, and raises PropertyChanged("Title"). Setting "Dr"
    ''' again does nothing.
    ''' </summary>
    <DataMember()> _
    Public Property Title() As String
        Get
            Return _title
        End Get
        Set(ByVal value As String)
            ' Object.Equals compares strings by content and is case-sensitive, so "smith" replaced
            ' by "Smith" counts as a change and is recorded. Two Nothing values compare equal
            ' without throwing.
            If Not Object.Equals(_title, value) Then
                ' The original value must be captured before the assignment below; swapping these
                ' two lines would record the new value as the original. Reading ChangeTracker here
                ' also creates the tracker if none exists yet.
                ChangeTracker.RecordOriginalValue("Title", _title)
                _title = value
                ' The notification comes after the field is written, so a PropertyChanged handler
                ' that reads Title back sees the new value.
                OnPropertyChanged("Title")
            End If
        End Set
    End Property
    Private _title As String

    <DataMember()> _
    Public Property FirstName() As String
        Get
            Return _firstName
        End Get
        Set(ByVal value As String)
            If Not Object.Equals(_firstName, value) Then
                ChangeTracker.RecordOriginalValue("FirstName", _firstName)
                _firstName = value
                OnPropertyChanged("FirstName")
            End If
        End Set
    End Property
    Private _firstName As String

    <DataMember()> _
    Public Property MiddleName() As String
        Get
            Return _middleName
        End Get
        Set(ByVal value As String)
            If Not Object.Equals(_middleName, value) Then
                ChangeTracker.RecordOriginalValue("MiddleName", _middleName)
                _middleName = value
                OnPropertyChanged("MiddleName")
            End If
        End Set
    End Property
    Private _middleName As String

    ''' <summary>
    ''' LastName, FirstName, MiddleName, KnownAs and Title are stored independently. No setter here
    ''' derives or updates one name field from another.
    ''' </summary>
    <DataMember()> _
    Public Property LastName() As String
        Get
            Return _lastName
        End Get
        Set(ByVal value As String)
            If Not Object.Equals(_lastName, value) Then
                ChangeTracker.RecordOriginalValue("LastName", _lastName)
                _lastName = value
                OnPropertyChanged("LastName")
            End If
        End Set
    End Property
    Private _lastName As String

    <DataMember()> _
    Public Property KnownAs() As String
        Get
            Return _knownAs
        End Get
        Set(ByVal value As String)
            If Not Object.Equals(_knownAs, value) Then
                ChangeTracker.RecordOriginalValue("KnownAs", _knownAs)
                _knownAs = value
                OnPropertyChanged("KnownAs")
            End If
        End Set
    End Property
    Private _knownAs As String

    <DataMember()> _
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
    ''' <summary>
    ''' Email is a plain string with no format check. Any text, including Nothing, is accepted and
    ''' tracked like any other value.
    ''' </summary>
    Private _email As String

    <DataMember()> _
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
    Private _landLine1 As String

    <DataMember()> _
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
    Private _landLine2 As String

    <DataMember()> _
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
    Private _mobile1 As String

    <DataMember()> _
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
    Private _mobile2 As String

    <DataMember()> _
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
    Private _addressLine1 As String

    <DataMember()> _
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
    Private _addressLine2 As String

    <DataMember()> _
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
    Private _town As String

    <DataMember()> _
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
    Private _county As String

    <DataMember()> _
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
    Private _postCode As String

    <DataMember()> _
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
    Private _country As String

    <DataMember()> _
    Public Property Position() As String
        Get
            Return _position
        End Get
        Set(ByVal value As String)
            If Not Object.Equals(_position, value) Then
                ChangeTracker.RecordOriginalValue("Position", _position)
                _position = value
                OnPropertyChanged("Position")
            End If
        End Set
    End Property
    Private _position As String

    ''' <summary>
    ''' For Nullable(Of Date), Object.Equals boxes both sides. A Nothing value boxes to a null
    ''' reference, so Nothing to Nothing is no change, while clearing a set date to Nothing is a
    ''' change and is recorded.
    ''' </summary>
    <DataMember()> _
    Public Property DOB() As Nullable(Of Date)
        Get
            Return _dOB
        End Get
        Set(ByVal value As Nullable(Of Date))
            If Not Object.Equals(_dOB, value) Then
                ' The recorded original can itself be Nothing when the date was never set, so the
                ' tracker may hold null originals for nullable members.
                ChangeTracker.RecordOriginalValue("DOB", _dOB)
                _dOB = value
                OnPropertyChanged("DOB")
            End If
        End Set
    End Property
    Private _dOB As Nullable(Of Date)

    <DataMember()> _
    Public Property Gender() As String
        Get
            Return _gender
        End Get
        Set(ByVal value As String)
            If Not Object.Equals(_gender, value) Then
                ChangeTracker.RecordOriginalValue("Gender", _gender)
                _gender = value
                OnPropertyChanged("Gender")
            End If
        End Set
    End Property
    Private _gender As String

    <DataMember()> _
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
    Private _areaDsc As String

    <DataMember()> _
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
    Private _departmentDsc As String

    <DataMember()> _
    Public Property FacultyDsc() As String
        Get
            Return _facultyDsc
        End Get
        Set(ByVal value As String)
            If Not Object.Equals(_facultyDsc, value) Then
                ChangeTracker.RecordOriginalValue("FacultyDsc", _facultyDsc)
                _facultyDsc = value
                OnPropertyChanged("FacultyDsc")
            End If
        End Set
    End Property
    Private _facultyDsc As String

    <DataMember()> _
    Public Property DateStarted() As Nullable(Of Date)
        Get
            Return _dateStarted
        End Get
        Set(ByVal value As Nullable(Of Date))
            If Not Object.Equals(_dateStarted, value) Then
                ChangeTracker.RecordOriginalValue("DateStarted", _dateStarted)
                _dateStarted = value
                OnPropertyChanged("DateStarted")
            End If
        End Set
    End Property
    Private _dateStarted As Nullable(Of Date)

    <DataMember()> _
    Public Property DateFinished() As Nullable(Of Date)
        Get
            Return _dateFinished
        End Get
        Set(ByVal value As Nullable(Of Date))
            If Not Object.Equals(_dateFinished, value) Then
                ChangeTracker.RecordOriginalValue("DateFinished", _dateFinished)
                _dateFinished = value
                OnPropertyChanged("DateFinished")
            End If
        End Set
    End Property
    Private _dateFinished As Nullable(Of Date)

    <DataMember()> _
    Public Property NINumber() As String
        Get
            Return _nINumber
        End Get
        Set(ByVal value As String)
            If Not Object.Equals(_nINumber, value) Then
                ChangeTracker.RecordOriginalValue("NINumber", _nINumber)
                _nINumber = value
                OnPropertyChanged("NINumber")
            End If
        End Set
    End Property
    Private _nINumber As String

    <DataMember()> _
    Public Property PayReference() As String
        Get
            Return _payReference
        End Get
        Set(ByVal value As String)
            If Not Object.Equals(_payReference, value) Then
                ChangeTracker.RecordOriginalValue("PayReference", _payReference)
                _payReference = value
                OnPropertyChanged("PayReference")
            End If
        End Set
    End Property
    Private _payReference As String

    ''' <summary>
    ''' Both sides are boxed Shorts, so Object.Equals compares them by value. For example, 2
    ''' replacing 2 is ignored, while 2 replacing 3 is recorded.
    ''' </summary>
    <DataMember()> _
    Public Property ContractBasis() As Short
        Get
            Return _contractBasis
        End Get
        Set(ByVal value As Short)
            If Not Object.Equals(_contractBasis, value) Then
                ChangeTracker.RecordOriginalValue("ContractBasis", _contractBasis)
                _contractBasis = value
                OnPropertyChanged("ContractBasis")
            End If
        End Set
    End Property
    Private _contractBasis As Short

    ''' <summary>
    ''' QualifiedTeacher is a non-nullable Boolean, so it cannot express an unknown value. If the
    ''' member is absent when the object is deserialized, the field keeps its default of False.
    ''' </summary>
    <DataMember()> _
    Public Property QualifiedTeacher() As Boolean
        Get
            Return _qualifiedTeacher
        End Get
        Set(ByVal value As Boolean)
            If Not Object.Equals(_qualifiedTeacher, value) Then
                ChangeTracker.RecordOriginalValue("QualifiedTeacher", _qualifiedTeacher)
                _qualifiedTeacher = value
                OnPropertyChanged("QualifiedTeacher")
            End If
        End Set
    End Property
    Private _qualifiedTeacher As Boolean

    <DataMember()> _
    Public Property DfEENo() As String
        Get
            Return _dfEENo
        End Get
        Set(ByVal value As String)
            If Not Object.Equals(_dfEENo, value) Then
                ChangeTracker.RecordOriginalValue("DfEENo", _dfEENo)
                _dfEENo = value
                OnPropertyChanged("DfEENo")
            End If
        End Set
    End Property
    Private _dfEENo As String

    <DataMember()> _
    Public Property TravelBase() As String
        Get
            Return _travelBase
        End Get
        Set(ByVal value As String)
            If Not Object.Equals(_travelBase, value) Then
                ChangeTracker.RecordOriginalValue("TravelBase", _travelBase)
                _travelBase = value
                OnPropertyChanged("TravelBase")
            End If
        End Set
    End Property
    Private _travelBase As String

    <DataMember()> _
    Public Property StdPayCode() As String
        Get
            Return _stdPayCode
        End Get
        Set(ByVal value As String)
            If Not Object.Equals(_stdPayCode, value) Then
                ChangeTracker.RecordOriginalValue("StdPayCode", _stdPayCode)
                _stdPayCode = value
                OnPropertyChanged("StdPayCode")
            End If
        End Set
    End Property
    Private _stdPayCode As String

    <DataMember()> _
    Public Property BackPayCode() As String
        Get
            Return _backPayCode
        End Get
        Set(ByVal value As String)
            If Not Object.Equals(_backPayCode, value) Then
                ChangeTracker.RecordOriginalValue("BackPayCode", _backPayCode)
                _backPayCode = value
                OnPropertyChanged("BackPayCode")
            End If
        End Set
    End Property
    Private _backPayCode As String

    <DataMember()> _
    Public Property SickPayCode() As String
        Get
            Return _sickPayCode
        End Get
        Set(ByVal value As String)
            If Not Object.Equals(_sickPayCode, value) Then
                ChangeTracker.RecordOriginalValue("SickPayCode", _sickPayCode)
                _sickPayCode = value
                OnPropertyChanged("SickPayCode")
            End If
        End Set
    End Property
    Private _sickPayCode As String

    <DataMember()> _
    Public Property ExpensesCode() As String
        Get
            Return _expensesCode
        End Get
        Set(ByVal value As String)
            If Not Object.Equals(_expensesCode, value) Then
                ChangeTracker.RecordOriginalValue("ExpensesCode", _expensesCode)
                _expensesCode = value
                OnPropertyChanged("ExpensesCode")
            End If
        End Set
    End Property
    Private _expensesCode As String

    <DataMember()> _
    Public Property BankAccountNo() As String
        Get
            Return _bankAccountNo
        End Get
        Set(ByVal value As String)
            If Not Object.Equals(_bankAccountNo, value) Then
                ChangeTracker.RecordOriginalValue("BankAccountNo", _bankAccountNo)
                _bankAccountNo = value
                OnPropertyChanged("BankAccountNo")
            End If
        End Set
    End Property
    Private _bankAccountNo As String

    <DataMember()> _
    Public Property BankAccountSortCode() As String
        Get
            Return _bankAccountSortCode
        End Get
        Set(ByVal value As String)
            If Not Object.Equals(_bankAccountSortCode, value) Then
                ChangeTracker.RecordOriginalValue("BankAccountSortCode", _bankAccountSortCode)
                _bankAccountSortCode = value
                OnPropertyChanged("BankAccountSortCode")
            End If
        End Set
    End Property
    Private _bankAccountSortCode As String

    <DataMember()> _
    Public Property BankAccountName() As String
        Get
            Return _bankAccountName
        End Get
        Set(ByVal value As String)
            If Not Object.Equals(_bankAccountName, value) Then
                ChangeTracker.RecordOriginalValue("BankAccountName", _bankAccountName)
                _bankAccountName = value
                OnPropertyChanged("BankAccountName")
            End If
        End Set
    End Property
    Private _bankAccountName As String

    ''' <summary>
    ''' Object.Equals on boxed Single values compares exact values, so 0.5 replacing 0.5 is ignored
    ''' but any tiny floating-point difference from a calculation counts as a change and marks the
    ''' object Modified.
    ''' </summary>
    <DataMember()> _
    Public Property FTE() As Nullable(Of Single)
        Get
            Return _fTE
        End Get
        Set(ByVal value As Nullable(Of Single))
            If Not Object.Equals(_fTE, value) Then
                ChangeTracker.RecordOriginalValue("FTE", _fTE)
                _fTE = value
                OnPropertyChanged("FTE")
            End If
        End Set
    End Property
    Private _fTE As Nullable(Of Single)

    <DataMember()> _
    Public Property FTEDate() As Nullable(Of Date)
        Get
            Return _fTEDate
        End Get
        Set(ByVal value As Nullable(Of Date))
            If Not Object.Equals(_fTEDate, value) Then
                ChangeTracker.RecordOriginalValue("FTEDate", _fTEDate)
                _fTEDate = value
                OnPropertyChanged("FTEDate")
            End If
        End Set
    End Property
    Private _fTEDate As Nullable(Of Date)

    <DataMember()> _
    Public Property PayScaleDsc() As String
        Get
            Return _payScaleDsc
        End Get
        Set(ByVal value As String)
            If Not Object.Equals(_payScaleDsc, value) Then
                ChangeTracker.RecordOriginalValue("PayScaleDsc", _payScaleDsc)
                _payScaleDsc = value
                OnPropertyChanged("PayScaleDsc")
            End If
        End Set
    End Property
    Private _payScaleDsc As String

    ''' <summary>
    ''' Nullable(Of Byte) only holds 0 to 255. A wider number passed in by a caller must be
    ''' converted first, and that conversion fails before this setter runs when the number is out of
    ''' range.
    ''' </summary>
    <DataMember()> _
    Public Property PayScalePoint() As Nullable(Of Byte)
        Get
            Return _payScalePoint
        End Get
        Set(ByVal value As Nullable(Of Byte))
            If Not Object.Equals(_payScalePoint, value) Then
                ChangeTracker.RecordOriginalValue("PayScalePoint", _payScalePoint)
                _payScalePoint = value
                OnPropertyChanged("PayScalePoint")
            End If
        End Set
    End Property
    Private _payScalePoint As Nullable(Of Byte)

    <DataMember()> _
    Public Property IsHourlyRate() As Nullable(Of Boolean)
        Get
            Return _isHourlyRate
        End Get
        Set(ByVal value As Nullable(Of Boolean))
            If Not Object.Equals(_isHourlyRate, value) Then
                ChangeTracker.RecordOriginalValue("IsHourlyRate", _isHourlyRate)
                _isHourlyRate = value
                OnPropertyChanged("IsHourlyRate")
            End If
        End Set
    End Property
    Private _isHourlyRate As Nullable(Of Boolean)

    <DataMember()> _
    Public Property PayScaleAmt() As Nullable(Of Single)
        Get
            Return _payScaleAmt
        End Get
        Set(ByVal value As Nullable(Of Single))
            If Not Object.Equals(_payScaleAmt, value) Then
                ChangeTracker.RecordOriginalValue("PayScaleAmt", _payScaleAmt)
                _payScaleAmt = value
                OnPropertyChanged("PayScaleAmt")
            End If
        End Set
    End Property
    Private _payScaleAmt As Nullable(Of Single)

    ''' <summary>
    ''' EntityKey returns this same field, so assigning TeacherID changes the key the object
    ''' reports. The old key is still recorded as the original value.
    ''' </summary>
    <DataMember()> _
    Public Property TeacherID() As Guid
        Get
            Return _teacherID
        End Get
        Set(ByVal value As Guid)
            If Not Object.Equals(_teacherID, value) Then
                ChangeTracker.RecordOriginalValue("TeacherID", _teacherID)
                _teacherID = value
                OnPropertyChanged("TeacherID")
            End If
        End Set
    End Property
    Private _teacherID As Guid

    ''' <summary>
    ''' Area, Faculty and Department are non-nullable Guids and always hold some value.
    ''' TeacherContract and LineManagerContactID below are Nullable(Of Guid) and can be Nothing.
    ''' </summary>
    <DataMember()> _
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
    Private _area As Guid

    <DataMember()> _
    Public Property Faculty() As Guid
        Get
            Return _faculty
        End Get
        Set(ByVal value As Guid)
            If Not Object.Equals(_faculty, value) Then
                ChangeTracker.RecordOriginalValue("Faculty", _faculty)
                _faculty = value
                OnPropertyChanged("Faculty")
            End If
        End Set
    End Property
    Private _faculty As Guid

    <DataMember()> _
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
    Private _department As Guid

    <DataMember()> _
    Public Property TeacherContract() As Nullable(Of Guid)
        Get
            Return _teacherContract
        End Get
        Set(ByVal value As Nullable(Of Guid))
            If Not Object.Equals(_teacherContract, value) Then
                ChangeTracker.RecordOriginalValue("TeacherContract", _teacherContract)
                _teacherContract = value
                OnPropertyChanged("TeacherContract")
            End If
        End Set
    End Property
    Private _teacherContract As Nullable(Of Guid)

    ''' <summary>
    ''' LineManagerContactID and LineManager are separate members. Setting one never updates the
    ''' other, so callers that change the id must set the text themselves if both are meant to
    ''' agree.
    ''' </summary>
    <DataMember()> _
    Public Property LineManagerContactID() As Nullable(Of Guid)
        Get
            Return _lineManagerContactID
        End Get
        Set(ByVal value As Nullable(Of Guid))
            If Not Object.Equals(_lineManagerContactID, value) Then
                ChangeTracker.RecordOriginalValue("LineManagerContactID", _lineManagerContactID)
                _lineManagerContactID = value
                OnPropertyChanged("LineManagerContactID")
            End If
        End Set
    End Property
    Private _lineManagerContactID As Nullable(Of Guid)

    <DataMember()> _
    Public Property LineManager() As String
        Get
            Return _lineManager
        End Get
        Set(ByVal value As String)
            If Not Object.Equals(_lineManager, value) Then
                ChangeTracker.RecordOriginalValue("LineManager", _lineManager)
                _lineManager = value
                OnPropertyChanged("LineManager")
            End If
        End Set
    End Property
    Private _lineManager As String

    ''' <summary>
    ''' TeacherContractDsc is stored independently of TeacherContract. Nothing here keeps the text
    ''' in step with the id.
    ''' </summary>
    <DataMember()> _
    Public Property TeacherContractDsc() As String
        Get
            Return _teacherContractDsc
        End Get
        Set(ByVal value As String)
            If Not Object.Equals(_teacherContractDsc, value) Then
                ChangeTracker.RecordOriginalValue("TeacherContractDsc", _teacherContractDsc)
                _teacherContractDsc = value
                OnPropertyChanged("TeacherContractDsc")
            End If
        End Set
    End Property
    Private _teacherContractDsc As String

    <DataMember()> _
    Public Property AllowLiveAccess() As Boolean
        Get
            Return _allowLiveAccess
        End Get
        Set(ByVal value As Boolean)
            If Not Object.Equals(_allowLiveAccess, value) Then
                ChangeTracker.RecordOriginalValue("AllowLiveAccess", _allowLiveAccess)
                _allowLiveAccess = value
                OnPropertyChanged("AllowLiveAccess")
            End If
        End Set
    End Property
    Private _allowLiveAccess As Boolean

    <DataMember()> _
    Public Property LastLoginDateWeb() As Nullable(Of Date)
        Get
            Return _lastLoginDateWeb
        End Get
        Set(ByVal value As Nullable(Of Date))
            If Not Object.Equals(_lastLoginDateWeb, value) Then
                ChangeTracker.RecordOriginalValue("LastLoginDateWeb", _lastLoginDateWeb)
                _lastLoginDateWeb = value
                OnPropertyChanged("LastLoginDateWeb")
            End If
        End Set
    End Property
    Private _lastLoginDateWeb As Nullable(Of Date)

    <DataMember()> _
    Public Property LastLoginDateMobile() As Nullable(Of Date)
        Get
            Return _lastLoginDateMobile
        End Get
        Set(ByVal value As Nullable(Of Date))
            If Not Object.Equals(_lastLoginDateMobile, value) Then
                ChangeTracker.RecordOriginalValue("LastLoginDateMobile", _lastLoginDateMobile)
                _lastLoginDateMobile = value
                OnPropertyChanged("LastLoginDateMobile")
            End If
        End Set
    End Property
    Private _lastLoginDateMobile As Nullable(Of Date)

    ''' <summary>
    ''' Archive is an ordinary tracked flag. Setting it marks the object Modified rather than
    ''' Deleted, because OnPropertyChanged only ever writes the Modified state.
    ''' </summary>
    <DataMember()> _
    Public Property Archive() As Boolean
        Get
            Return _archive
        End Get
        Set(ByVal value As Boolean)
            If Not Object.Equals(_archive, value) Then
                ChangeTracker.RecordOriginalValue("Archive", _archive)
                _archive = value
                OnPropertyChanged("Archive")
            End If
        End Set
    End Property
    Private _archive As Boolean

    <DataMember()> _
    Public Property DBSCheck() As Nullable(Of Date)
        Get
            Return _dBSCheck
        End Get
        Set(ByVal value As Nullable(Of Date))
            If Not Object.Equals(_dBSCheck, value) Then
                ChangeTracker.RecordOriginalValue("DBSCheck", _dBSCheck)
                _dBSCheck = value
                OnPropertyChanged("DBSCheck")
            End If
        End Set
    End Property
    Private _dBSCheck As Nullable(Of Date)

    <DataMember()> _
    Public Property DBSCheckSubmit() As Nullable(Of Date)
        Get
            Return _dBSCheckSubmit
        End Get
        Set(ByVal value As Nullable(Of Date))
            If Not Object.Equals(_dBSCheckSubmit, value) Then
                ChangeTracker.RecordOriginalValue("DBSCheckSubmit", _dBSCheckSubmit)
                _dBSCheckSubmit = value
                OnPropertyChanged("DBSCheckSubmit")
            End If
        End Set
    End Property
    Private _dBSCheckSubmit As Nullable(Of Date)

    ''' <summary>
    ''' DBSCheckRef is tracked like every other property but, unlike DBSCheck and DBSCheckSubmit, is
    ''' not listed by GetDataboundProperties.
    ''' </summary>
    <DataMember()> _
    Public Property DBSCheckRef() As String
        Get
            Return _dBSCheckRef
        End Get
        Set(ByVal value As String)
            If Not Object.Equals(_dBSCheckRef, value) Then
                ChangeTracker.RecordOriginalValue("DBSCheckRef", _dBSCheckRef)
                _dBSCheckRef = value
                OnPropertyChanged("DBSCheckRef")
            End If
        End Set
    End Property
    Private _dBSCheckRef As String

    #End Region

    ''' <summary>
    ''' Returns the current TeacherID backing field directly, so the key follows any later
    ''' assignment to TeacherID.
    ''' </summary>
    Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
        Return _teacherID
    End Function

    ''' <summary>
    ''' Returns the same empty string for every instance. No field value feeds into it.
    ''' </summary>
    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        Return ""
    End Function

    ''' <summary>
    ''' Builds a new list on each call, so a caller can modify the returned list without affecting
    ''' later calls. The names are plain strings and must match property names exactly; renaming a
    ''' listed property without editing its entry here silently breaks the match.
    ''' </summary>
    Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties

        Dim listDataboundProperties As New List(Of String)
        ' The list holds 17 names. Fourteen name nullable properties (Date, Single, Byte, Boolean
        ' and Guid), and three name strings: PayScaleDsc, LineManager and TeacherContractDsc.
        listDataboundProperties.Add("DOB")
        listDataboundProperties.Add("DateStarted")
        listDataboundProperties.Add("DateFinished")
        listDataboundProperties.Add("FTE")
        listDataboundProperties.Add("FTEDate")
        listDataboundProperties.Add("PayScaleDsc")
        listDataboundProperties.Add("PayScalePoint")
        listDataboundProperties.Add("IsHourlyRate")
        listDataboundProperties.Add("PayScaleAmt")
        listDataboundProperties.Add("TeacherContract")
        listDataboundProperties.Add("LineManagerContactID")
        listDataboundProperties.Add("LineManager")
        listDataboundProperties.Add("TeacherContractDsc")
        listDataboundProperties.Add("LastLoginDateWeb")
        listDataboundProperties.Add("LastLoginDateMobile")
        listDataboundProperties.Add("DBSCheck")
        listDataboundProperties.Add("DBSCheckSubmit")
        Return listDataboundProperties

    End Function

    ''' <summary>
    ''' For every input the Select falls through to Case Else, so the result is always Nothing.
    ''' </summary>
    Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType

        ' ToLower is called before the Select, so passing Nothing throws a NullReferenceException
        ' rather than returning Nothing. Lower-casing the name means a Case added later must use a
        ' lower-case literal.
        Dim foreignKey As String = ForeignKeyPropertyName.ToLower

        ' Only Case Else exists, so every foreign-key name maps to no parent type.
        Select Case foreignKey
            Case Else
                Return Nothing
        End Select

    End Function

    ''' <summary>
    ''' Returns an empty string for every instance. No field value is used.
    ''' </summary>
    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return ""
    End Function

    ''' <summary>
    ''' Never adds anything and reports False for every entity. Entity.GetType runs first, so a
    ''' Nothing argument throws instead of returning False.
    ''' </summary>
    Public Function AddEntityToCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection

        Dim entityType As Type = Entity.GetType
        Return False

    End Function

    ''' <summary>
    ''' Mirrors AddEntityToCollection: it removes nothing, returns False, and throws on a Nothing
    ''' argument because GetType is called on it.
    ''' </summary>
    Public Function RemoveEntityFromCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection

        Dim entityType As Type = Entity.GetType
        Return False

    End Function

    ''' <summary>
    ''' Produces a deep copy by serializing this object and reading it back, so the copy shares no
    ''' references with the original. ChangeTracker is a DataMember, so the copy carries the
    ''' tracker's serialized state rather than starting fresh.
    ''' </summary>
    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
        ' The serializer is built for vwTeacher itself, so the root object is written and read as
        ' that exact type.
        Dim serializer As DataContractSerializer = New DataContractSerializer(GetType(vwTeacher))
        Using ms As MemoryStream = New MemoryStream()
            ' WriteObject goes through every DataMember getter, including ChangeTracker, which
            ' creates a tracker on this instance if none existed yet.
            serializer.WriteObject(ms, Me)
            ' Rewinding is required because WriteObject leaves the position at the end. Reading
            ' from there would find no data and fail.
            ms.Position = 0
            ' ReadObject runs the OnDeserializing and OnDeserialized hooks on the new object, so
            ' the clone ends with ChangeTrackingEnabled set to True. The cast is safe because the
            ' stream was written from a vwTeacher.
            Return CType(serializer.ReadObject(ms), vwTeacher)
        End Using
    End Function
    #Region "INotifyPropertyChanged Implementation"

    ''' <summary>
    ''' The event is Private but implements INotifyPropertyChanged.PropertyChanged, so outside code
    ''' can only subscribe through the interface, for example through a data-binding framework that
    ''' treats the object as INotifyPropertyChanged.
    ''' </summary>
    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Every scalar setter calls this after storing its value. It both updates the tracker state
    ''' and notifies listeners.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
        ' Added and Deleted are left unchanged, so editing an object that is new, or already
        ' marked for removal, never turns it into a plain Modified object. For example, an Added
        ' object whose Title changes stays Added.
        If (Not ChangeTracker.State = ObjectState.Added) _
                    AndAlso (Not ChangeTracker.State = ObjectState.Deleted) Then
            ' Unchanged and Modified both end up as Modified here, so repeated edits are harmless.
            ChangeTracker.State = ObjectState.Modified
        End If
        ' The event is raised even when the state did not change, for example for an Added object,
        ' so bound views still refresh.
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Raises PropertyChanged without touching ChangeTracker.State, so a navigation change notifies
    ''' listeners without marking the object Modified.
    ''' </summary>
    Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    #End Region

    #Region "Change Tracking"

    ''' <summary>
    ''' The tracker is a DataMember, so DataContractSerializer and Clone carry it along with the
    ''' data, while field-based formatters skip it through NonSerialized.
    ''' </summary>
    <DataMember()> _
    Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
        Get
            ' Lazy creation means any read of ChangeTracker, including the one in every setter,
            ' yields a usable tracker. This is also how a tracker reappears after a field-based
            ' deserialization left the field Nothing.
            If (_changeTracker Is Nothing) Then
                _changeTracker = New ObjectChangeTracker()
                ' The handler is attached at creation so that a state change to Deleted always
                ' reaches HandleObjectStateChanging, however the tracker came to exist.
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            Return _changeTracker
        End Get
        Set(ByVal value As ObjectChangeTracker)
            ' Detaching from the old tracker first stops it from calling back into this object
            ' once replaced. Without this, the old tracker would keep triggering
            ' ClearNavigationProperties here.
            If (Not _changeTracker Is Nothing) Then
                RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            ' Assigning Nothing is allowed. The field then stays Nothing until the next read of
            ' ChangeTracker creates a fresh tracker.
            _changeTracker = value
            ' Only a non-Nothing tracker gets the handler, so assigning Nothing never throws here.
            If (Not _changeTracker Is Nothing) Then
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
        End Set
    End Property

    ''' <summary>
    ''' NonSerialized affects only field-based formatters. DataContractSerializer still serializes
    ''' the tracker through the DataMember property above.
    ''' </summary>
    <NonSerialized()> _
    Private _changeTracker As ObjectChangeTracker

    ''' <summary>
    ''' Subscribed to every tracker this object owns. It reacts only when the new state is Deleted
    ''' and ignores moves to Added, Modified or any other state.
    ''' </summary>
    Private Sub HandleObjectStateChanging(ByVal sender As Object, ByVal e As ObjectStateChangingEventArgs)
        ' Navigation properties are cleared as soon as the object is marked for deletion, which
        ' here runs ClearNavigationProperties and empties nothing unless a derived class overrides
        ' it.
        If (e.NewState = ObjectState.Deleted) Then
            ClearNavigationProperties()
        End If
    End Sub

    #End Region

    #Region "Deserialization Code"

    ''' <summary>
    ''' The setter is Private, so only the deserialization hooks in this class can change the flag,
    ''' while derived classes can read it.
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
    ''' The OnDeserializing attribute makes serializers call this before any member is restored, so
    ''' the flag is True while setters run during deserialization.
    ''' </summary>
    <OnDeserializing()> _
    Public Sub OnDeserializingMethod(ByVal context As StreamingContext)
        IsDeserializing = True
    End Sub

    ''' <summary>
    ''' The OnDeserialized attribute makes serializers call this after every member has been
    ''' restored. It clears the flag and switches tracking on.
    ''' </summary>
    <OnDeserialized()> _
    Public Sub OnDeserializedMethod(ByVal context As StreamingContext)
        IsDeserializing = False
        ' Reading ChangeTracker here creates a tracker if the stream supplied none, so tracking is
        ' enabled even for data that omitted the tracker.
        ChangeTracker.ChangeTrackingEnabled = True
    End Sub

    #End Region

    #Region "Extension Methods"

    ''' <summary>
    ''' The body is empty, so marking this object Deleted clears nothing. Derived classes can
    ''' override it to drop their own references.
    ''' </summary>
    Protected Overridable Sub ClearNavigationProperties()
    End Sub

    #End Region

End Class
End Namespace
