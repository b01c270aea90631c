' Holds one pupil record as a flat set of serializable properties and tracks edits to them. The
' properties cover the pupil, two parent contacts, the current and next school placement, consent
' dates and several flags. Every setter follows the same path: it compares the old and new values
' with Object.Equals, hands the old value to the shared ObjectChangeTracker under the property's
' name, stores the new value, then calls OnPropertyChanged. OnPropertyChanged moves the tracker to
' Modified unless the state is Added or Deleted, then raises PropertyChanged. The ChangeTracker
' getter creates the tracker on first use and hooks HandleObjectStateChanging to it, and Clone
' copies the object by a DataContractSerializer round trip whose callbacks set IsDeserializing and
' re-enable tracking on the copy.
Imports Tortenix.Manager.DataObject
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports Newtonsoft.Json

Namespace Models

''' <summary>
''' Two serialization models apply here. DataContract means DataContractSerializer writes only
''' members marked DataMember. Serializable lets field-based formatters copy fields, and
''' NonSerialized keeps _changeTracker out of that copy. IsReference:=True makes the contract
''' serializer write an id for this instance and emit a reference for any repeat of it in the same
''' graph, instead of a second full copy.
''' </summary>
<Serializable()> _
<DataContract(IsReference:=True)> _
Public Class vwPupil
    Implements IObjectWithChangeTracker, INotifyPropertyChanged
    
#Region "Primitive Properties"

    ''' <summary>
    ''' DataMember sits on the property rather than the field, so the serializer reads through this
    ''' getter when writing and calls this setter when reading. Reading an object back therefore
    ''' runs the same compare, record and notify path as a user edit.
    ''' </summary>
    <DataMember()> _
    Public Property PupilNo() As Integer
        Get
            ' Returns the backing field directly. Reads never touch the change tracker, so reading
            ' a property does not create one.
            Return _PupilNo
        End Get
        Set(value As Integer)
            ' Object.Equals boxes both Integers and compares their values. Assigning the current
            ' number, for example 42 over 42, leaves the setter without recording anything or
            ' raising an event; only a real change such as 42 to 43 goes on.
            If Not Object.Equals(_PupilNo, value) Then
                ' The old value has to be recorded before the field is overwritten. With this line
                ' and the next swapped, the tracker would be given the new value, 43 instead of
                ' 42, as the original.
                ChangeTracker.RecordOriginalValue("PupilNo", _PupilNo)
                _PupilNo = value
                ' Notification comes last, so a listener that reads PupilNo in its handler sees
                ' the new value, and the tracker state moves only once the field holds it.
                OnPropertyChanged("PupilNo")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Backing field for PupilNo. It is 0 on a new instance because the constructor sets nothing.
    ''' </summary>
    Private _PupilNo As Integer

    <DataMember()> _
    Public Property LastName() As String
        Get
            Return _LastName
        End Get
        Set(value As String)
            ' For strings Object.Equals compares ordinally and case-sensitively, so changing
            ' "smith" to "Smith" counts as a change and is recorded. Nothing over Nothing is equal
            ' and skipped, but Nothing and any string are not.
            If Not Object.Equals(_LastName, value) Then
                ' The key is the literal property name and must match the property exactly. The
                ' same text goes to OnPropertyChanged, and binding listeners match on that name.
                ChangeTracker.RecordOriginalValue("LastName", _LastName)
                _LastName = value
                OnPropertyChanged("LastName")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Starts as Nothing, so the first name ever assigned records Nothing as the original value.
    ''' </summary>
    Private _LastName As String

    <DataMember()> _
    Public Property MiddleName() As String
        Get
            Return _MiddleName
        End Get
        Set(value As String)
            ' Clearing a middle name by assigning Nothing is a change when text was held. The
            ' previous text is recorded and the state moves to Modified, as for any other edit.
            If Not Object.Equals(_MiddleName, value) Then
                ChangeTracker.RecordOriginalValue("MiddleName", _MiddleName)
                _MiddleName = value
                OnPropertyChanged("MiddleName")
            End If
        End Set
    End Property
    Private _MiddleName As String

    <DataMember()> _
    Public Property FirstName() As String
        Get
            Return _FirstName
        End Get
        Set(value As String)
            ' No trimming happens before the comparison, so "Ann " to "Ann" is a change and is
            ' recorded.
            If Not Object.Equals(_FirstName, value) Then
                ChangeTracker.RecordOriginalValue("FirstName", _FirstName)
                _FirstName = value
                OnPropertyChanged("FirstName")
            End If
        End Set
    End Property
    Private _FirstName As String

    <DataMember()> _
    Public Property Gender() As String
        Get
            Return _Gender
        End Get
        Set(value As String)
            ' Nothing limits Gender to a set of values. Any string, including Nothing, is stored
            ' as given.
            If Not Object.Equals(_Gender, value) Then
                ChangeTracker.RecordOriginalValue("Gender", _Gender)
                _Gender = value
                OnPropertyChanged("Gender")
            End If
        End Set
    End Property
    Private _Gender As String

    <DataMember()> _
    Public Property DOB() As Date?
        Get
            Return _DOB
        End Get
        Set(value As Date?)
            ' Date? values are boxed before the comparison: Nothing boxes to a null reference and
            ' a held date boxes to a plain Date. So Nothing to Nothing is skipped, Nothing to a
            ' date is a change, and two equal dates compare equal.
            If Not Object.Equals(_DOB, value) Then
                ' When a date of birth is first entered, the recorded original is Nothing.
                ChangeTracker.RecordOriginalValue("DOB", _DOB)
                _DOB = value
                OnPropertyChanged("DOB")
            End If
        End Set
    End Property
    Private _DOB As Date?

    <DataMember()> _
    Public Property Age() As Integer?
        Get
            Return _Age
        End Get
        Set(value As Integer?)
            ' Age is stored as given. Nothing here derives it from DOB, so setting DOB leaves Age
            ' unchanged, and each must be set for the tracker to see both edits.
            If Not Object.Equals(_Age, value) Then
                ChangeTracker.RecordOriginalValue("Age", _Age)
                _Age = value
                OnPropertyChanged("Age")
            End If
        End Set
    End Property
    Private _Age As Integer?

    <DataMember()> _
    Public Property YearGroup() As Integer?
        Get
            Return _YearGroup
        End Get
        Set(value As Integer?)
            ' YearGroup and KeyStage are independent fields; changing one does not touch the
            ' other.
            If Not Object.Equals(_YearGroup, value) Then
                ChangeTracker.RecordOriginalValue("YearGroup", _YearGroup)
                _YearGroup = value
                OnPropertyChanged("YearGroup")
            End If
        End Set
    End Property
    Private _YearGroup As Integer?

    <DataMember()> _
    Public Property KeyStage() As Integer?
        Get
            Return _KeyStage
        End Get
        Set(value As Integer?)
            ' Nothing checks KeyStage against YearGroup, so a pair such as YearGroup 7 with
            ' KeyStage 1 is accepted and tracked like any other value.
            If Not Object.Equals(_KeyStage, value) Then
                ChangeTracker.RecordOriginalValue("KeyStage", _KeyStage)
                _KeyStage = value
                OnPropertyChanged("KeyStage")
            End If
        End Set
    End Property
    Private _KeyStage As Integer?

    <DataMember()> _
    Public Property AddressLine1() As String
        Get
            Return _AddressLine1
        End Get
        Set(value As String)
            ' The pupil's own address fields are separate from the Parent1 and Parent2 address
            ' fields further down; editing one set leaves the others as they were.
            If Not Object.Equals(_AddressLine1, value) Then
                ChangeTracker.RecordOriginalValue("AddressLine1", _AddressLine1)
                _AddressLine1 = value
                OnPropertyChanged("AddressLine1")
            End If
        End Set
    End Property
    Private _AddressLine1 As String

    <DataMember()> _
    Public Property AddressLine2() As String
        Get
            Return _AddressLine2
        End Get
        Set(value As String)
            ' An edit to AddressLine2 alone is recorded under "AddressLine2" only, so the tracker
            ' can tell which address line changed.
            If Not Object.Equals(_AddressLine2, value) Then
                ChangeTracker.RecordOriginalValue("AddressLine2", _AddressLine2)
                _AddressLine2 = value
                OnPropertyChanged("AddressLine2")
            End If
        End Set
    End Property
    Private _AddressLine2 As String

    <DataMember()> _
    Public Property Town() As String
        Get
            Return _Town
        End Get
        Set(value As String)
            ' Town is kept apart from County and PostCode, and nothing here keeps them consistent
            ' with each other.
            If Not Object.Equals(_Town, value) Then
                ChangeTracker.RecordOriginalValue("Town", _Town)
                _Town = value
                OnPropertyChanged("Town")
            End If
        End Set
    End Property
    Private _Town As String

    <DataMember()> _
    Public Property County() As String
        Get
            Return _County
        End Get
        Set(value As String)
            If Not Object.Equals(_County, value) Then
                ChangeTracker.RecordOriginalValue("County", _County)
                _County = value
                OnPropertyChanged("County")
            End If
        End Set
    End Property
    Private _County As String

    <DataMember()> _
    Public Property PostCode() As String
        Get
            Return _PostCode
        End Get
        Set(value As String)
            ' A postcode is compared as text, so a change in spacing or letter case is a change
            ' and is recorded.
            If Not Object.Equals(_PostCode, value) Then
                ChangeTracker.RecordOriginalValue("PostCode", _PostCode)
                _PostCode = value
                OnPropertyChanged("PostCode")
            End If
        End Set
    End Property
    Private _PostCode As String

    <DataMember()> _
    Public Property PostCodeArea() As String
        Get
            Return _PostCodeArea
        End Get
        Set(value As String)
            ' PostCodeArea is stored on its own and is not computed from PostCode here, so
            ' updating PostCode leaves it unchanged.
            If Not Object.Equals(_PostCodeArea, value) Then
                ChangeTracker.RecordOriginalValue("PostCodeArea", _PostCodeArea)
                _PostCodeArea = value
                OnPropertyChanged("PostCodeArea")
            End If
        End Set
    End Property
    Private _PostCodeArea As String

    <DataMember()> _
    Public Property Country() As String
        Get
            Return _Country
        End Get
        Set(value As String)
            ' Country is free text like the other address fields, with no lookup or validation
            ' before it is stored.
            If Not Object.Equals(_Country, value) Then
                ChangeTracker.RecordOriginalValue("Country", _Country)
                _Country = value
                OnPropertyChanged("Country")
            End If
        End Set
    End Property
    Private _Country As String

    <DataMember()> _
    Public Property LandLine1() As String
        Get
            Return _LandLine1
        End Get
        Set(value As String)
            ' Phone numbers are kept and compared as text, so "01234 567890" and "01234567890" are
            ' different values, and switching between them records a change.
            If Not Object.Equals(_LandLine1, value) Then
                ChangeTracker.RecordOriginalValue("LandLine1", _LandLine1)
                _LandLine1 = value
                OnPropertyChanged("LandLine1")
            End If
        End Set
    End Property
    Private _LandLine1 As String

    <DataMember()> _
    Public Property Parent1RelationshipTypeDsc() As String
        Get
            Return _Parent1RelationshipTypeDsc
        End Get
        Set(value As String)
            ' The relationship description is stored as text for display and tracking. It is
            ' separate from Parent1ContactID, which holds the contact's Guid.
            If Not Object.Equals(_Parent1RelationshipTypeDsc, value) Then
                ChangeTracker.RecordOriginalValue("Parent1RelationshipTypeDsc", _Parent1RelationshipTypeDsc)
                _Parent1RelationshipTypeDsc = value
                OnPropertyChanged("Parent1RelationshipTypeDsc")
            End If
        End Set
    End Property
    Private _Parent1RelationshipTypeDsc As String

    <DataMember()> _
    Public Property Parent1Title() As String
        Get
            Return _Parent1Title
        End Get
        Set(value As String)
            ' Parent1Title is independent of the pupil's own Title property; each is recorded
            ' under its own name.
            If Not Object.Equals(_Parent1Title, value) Then
                ChangeTracker.RecordOriginalValue("Parent1Title", _Parent1Title)
                _Parent1Title = value
                OnPropertyChanged("Parent1Title")
            End If
        End Set
    End Property
    Private _Parent1Title As String

    <DataMember()> _
    Public Property Parent1FirstName() As String
        Get
            Return _Parent1FirstName
        End Get
        Set(value As String)
            ' Parent1 name fields are separate members, so correcting only the first name records
            ' only "Parent1FirstName".
            If Not Object.Equals(_Parent1FirstName, value) Then
                ChangeTracker.RecordOriginalValue("Parent1FirstName", _Parent1FirstName)
                _Parent1FirstName = value
                OnPropertyChanged("Parent1FirstName")
            End If
        End Set
    End Property
    Private _Parent1FirstName As String

    <DataMember()> _
    Public Property Parent1LastName() As String
        Get
            Return _Parent1LastName
        End Get
        Set(value As String)
            ' Parent1LastName is not tied to the pupil's LastName, and a change to one does not
            ' touch the other.
            If Not Object.Equals(_Parent1LastName, value) Then
                ChangeTracker.RecordOriginalValue("Parent1LastName", _Parent1LastName)
                _Parent1LastName = value
                OnPropertyChanged("Parent1LastName")
            End If
        End Set
    End Property
    Private _Parent1LastName As String

    <DataMember()> _
    Public Property Parent1LandLine1() As String
        Get
            Return _Parent1LandLine1
        End Get
        Set(value As String)
            If Not Object.Equals(_Parent1LandLine1, value) Then
                ChangeTracker.RecordOriginalValue("Parent1LandLine1", _Parent1LandLine1)
                _Parent1LandLine1 = value
                OnPropertyChanged("Parent1LandLine1")
            End If
        End Set
    End Property
    Private _Parent1LandLine1 As String

    <DataMember()> _
    Public Property Parent1LandLine2() As String
        Get
            Return _Parent1LandLine2
        End Get
        Set(value As String)
            If Not Object.Equals(_Parent1LandLine2, value) Then
                ChangeTracker.RecordOriginalValue("Parent1LandLine2", _Parent1LandLine2)
                _Parent1LandLine2 = value
                OnPropertyChanged("Parent1LandLine2")
            End If
        End Set
    End Property
    Private _Parent1LandLine2 As String

    <DataMember()> _
    Public Property Parent1Mobile1() As String
        Get
            Return _Parent1Mobile1
        End Get
        Set(value As String)
            ' Parent1Mobile1 is kept apart from the pupil's own Mobile1.
            If Not Object.Equals(_Parent1Mobile1, value) Then
                ChangeTracker.RecordOriginalValue("Parent1Mobile1", _Parent1Mobile1)
                _Parent1Mobile1 = value
                OnPropertyChanged("Parent1Mobile1")
            End If
        End Set
    End Property
    Private _Parent1Mobile1 As String

    <DataMember()> _
    Public Property Parent1AddressLine1() As String
        Get
            Return _Parent1AddressLine1
        End Get
        Set(value As String)
            ' Parent1's address has its own full set of lines, independent of the pupil address
            ' above, so a parent living elsewhere needs no change to the pupil's fields.
            If Not Object.Equals(_Parent1AddressLine1, value) Then
                ChangeTracker.RecordOriginalValue("Parent1AddressLine1", _Parent1AddressLine1)
                _Parent1AddressLine1 = value
                OnPropertyChanged("Parent1AddressLine1")
            End If
        End Set
    End Property
    Private _Parent1AddressLine1 As String

    <DataMember()> _
    Public Property Parent1AddressLine2() As String
        Get
            Return _Parent1AddressLine2
        End Get
        Set(value As String)
            If Not Object.Equals(_Parent1AddressLine2, value) Then
                ChangeTracker.RecordOriginalValue("Parent1AddressLine2", _Parent1AddressLine2)
                _Parent1AddressLine2 = value
                OnPropertyChanged("Parent1AddressLine2")
            End If
        End Set
    End Property
    Private _Parent1AddressLine2 As String

    <DataMember()> _
    Public Property Parent1Town() As String
        Get
            Return _Parent1Town
        End Get
        Set(value As String)
            If Not Object.Equals(_Parent1Town, value) Then
                ChangeTracker.RecordOriginalValue("Parent1Town", _Parent1Town)
                _Parent1Town = value
                OnPropertyChanged("Parent1Town")
            End If
        End Set
    End Property
    Private _Parent1Town As String

    <DataMember()> _
    Public Property Parent1County() As String
        Get
            Return _Parent1County
        End Get
        Set(value As String)
            If Not Object.Equals(_Parent1County, value) Then
                ChangeTracker.RecordOriginalValue("Parent1County", _Parent1County)
                _Parent1County = value
                OnPropertyChanged("Parent1County")
            End If
        End Set
    End Property
    Private _Parent1County As String

    <DataMember()> _
    Public Property Parent1PostCode() As String
        Get
            Return _Parent1PostCode
        End Get
        Set(value As String)
            If Not Object.Equals(_Parent1PostCode, value) Then
                ChangeTracker.RecordOriginalValue("Parent1PostCode", _Parent1PostCode)
                _Parent1PostCode = value
                OnPropertyChanged("Parent1PostCode")
            End If
        End Set
    End Property
    Private _Parent1PostCode As String

    <DataMember()> _
    Public Property Parent1Country() As String
        Get
            Return _Parent1Country
        End Get
        Set(value As String)
            If Not Object.Equals(_Parent1Country, value) Then
                ChangeTracker.RecordOriginalValue("Parent1Country", _Parent1Country)
                _Parent1Country = value
                OnPropertyChanged("Parent1Country")
            End If
        End Set
    End Property
    Private _Parent1Country As String

    <DataMember()> _
    Public Property Parent1Email() As String
        Get
            Return _Parent1Email
        End Get
        Set(value As String)
            ' No format check is applied to the email. The tracker records whatever text was held
            ' before, including Nothing.
            If Not Object.Equals(_Parent1Email, value) Then
                ChangeTracker.RecordOriginalValue("Parent1Email", _Parent1Email)
                _Parent1Email = value
                OnPropertyChanged("Parent1Email")
            End If
        End Set
    End Property
    Private _Parent1Email As String

    <DataMember()> _
    Public Property Parent2RelationshipTypeDsc() As String
        Get
            Return _Parent2RelationshipTypeDsc
        End Get
        Set(value As String)
            ' Parent2 fields are tracked under their own names, such as
            ' "Parent2RelationshipTypeDsc", so edits to the two parents stay apart even when both
            ' get the same value.
            If Not Object.Equals(_Parent2RelationshipTypeDsc, value) Then
                ChangeTracker.RecordOriginalValue("Parent2RelationshipTypeDsc", _Parent2RelationshipTypeDsc)
                _Parent2RelationshipTypeDsc = value
                OnPropertyChanged("Parent2RelationshipTypeDsc")
            End If
        End Set
    End Property
    Private _Parent2RelationshipTypeDsc As String

    <DataMember()> _
    Public Property Parent2Title() As String
        Get
            Return _Parent2Title
        End Get
        Set(value As String)
            If Not Object.Equals(_Parent2Title, value) Then
                ChangeTracker.RecordOriginalValue("Parent2Title", _Parent2Title)
                _Parent2Title = value
                OnPropertyChanged("Parent2Title")
            End If
        End Set
    End Property
    Private _Parent2Title As String

    <DataMember()> _
    Public Property Parent2FirstName() As String
        Get
            Return _Parent2FirstName
        End Get
        Set(value As String)
            If Not Object.Equals(_Parent2FirstName, value) Then
                ChangeTracker.RecordOriginalValue("Parent2FirstName", _Parent2FirstName)
                _Parent2FirstName = value
                OnPropertyChanged("Parent2FirstName")
            End If
        End Set
    End Property
    Private _Parent2FirstName As String

    <DataMember()> _
    Public Property Parent2LastName() As String
        Get
            Return _Parent2LastName
        End Get
        Set(value As String)
            If Not Object.Equals(_Parent2LastName, value) Then
                ChangeTracker.RecordOriginalValue("Parent2LastName", _Parent2LastName)
                _Parent2LastName = value
                OnPropertyChanged("Parent2LastName")
            End If
        End Set
    End Property
    Private _Parent2LastName As String

    <DataMember()> _
    Public Property Parent2LandLine1() As String
        Get
            Return _Parent2LandLine1
        End Get
        Set(value As String)
            If Not Object.Equals(_Parent2LandLine1, value) Then
                ChangeTracker.RecordOriginalValue("Parent2LandLine1", _Parent2LandLine1)
                _Parent2LandLine1 = value
                OnPropertyChanged("Parent2LandLine1")
            End If
        End Set
    End Property
    Private _Parent2LandLine1 As String

    <DataMember()> _
    Public Property Parent2Mobile1() As String
        Get
            Return _Parent2Mobile1
        End Get
        Set(value As String)
            ' Parent2's mobile is recorded separately from Parent1Mobile1 and from the pupil's
            ' Mobile1.
            If Not Object.Equals(_Parent2Mobile1, value) Then
                ChangeTracker.RecordOriginalValue("Parent2Mobile1", _Parent2Mobile1)
                _Parent2Mobile1 = value
                OnPropertyChanged("Parent2Mobile1")
            End If
        End Set
    End Property
    Private _Parent2Mobile1 As String

    <DataMember()> _
    Public Property Parent2AddressLine1() As String
        Get
            Return _Parent2AddressLine1
        End Get
        Set(value As String)
            ' Parent2's address lines follow the same compare, record and notify steps as
            ' Parent1's, each under its own name.
            If Not Object.Equals(_Parent2AddressLine1, value) Then
                ChangeTracker.RecordOriginalValue("Parent2AddressLine1", _Parent2AddressLine1)
                _Parent2AddressLine1 = value
                OnPropertyChanged("Parent2AddressLine1")
            End If
        End Set
    End Property
    Private _Parent2AddressLine1 As String

    <DataMember()> _
    Public Property Parent2AddressLine2() As String
        Get
            Return _Parent2AddressLine2
        End Get
        Set(value As String)
            If Not Object.Equals(_Parent2AddressLine2, value) Then
                ChangeTracker.RecordOriginalValue("Parent2AddressLine2", _Parent2AddressLine2)
                _Parent2AddressLine2 = value
                OnPropertyChanged("Parent2AddressLine2")
            End If
        End Set
    End Property
    Private _Parent2AddressLine2 As String

    <DataMember()> _
    Public Property Parent2Town() As String
        Get
            Return _Parent2Town
        End Get
        Set(value As String)
            If Not Object.Equals(_Parent2Town, value) Then
                ChangeTracker.RecordOriginalValue("Parent2Town", _Parent2Town)
                _Parent2Town = value
                OnPropertyChanged("Parent2Town")
            End If
        End Set
    End Property
    Private _Parent2Town As String

    <DataMember()> _
    Public Property Parent2County() As String
        Get
            Return _Parent2County
        End Get
        Set(value As String)
            If Not Object.Equals(_Parent2County, value) Then
                ChangeTracker.RecordOriginalValue("Parent2County", _Parent2County)
                _Parent2County = value
                OnPropertyChanged("Parent2County")
            End If
        End Set
    End Property
    Private _Parent2County As String

    <DataMember()> _
    Public Property Parent2PostCode() As String
        Get
            Return _Parent2PostCode
        End Get
        Set(value As String)
            If Not Object.Equals(_Parent2PostCode, value) Then
                ChangeTracker.RecordOriginalValue("Parent2PostCode", _Parent2PostCode)
                _Parent2PostCode = value
                OnPropertyChanged("Parent2PostCode")
            End If
        End Set
    End Property
    Private _Parent2PostCode As String

    <DataMember()> _
    Public Property Parent2Country() As String
        Get
            Return _Parent2Country
        End Get
        Set(value As String)
            If Not Object.Equals(_Parent2Country, value) Then
                ChangeTracker.RecordOriginalValue("Parent2Country", _Parent2Country)
                _Parent2Country = value
                OnPropertyChanged("Parent2Country")
            End If
        End Set
    End Property
    Private _Parent2Country As String

    <DataMember()> _
    Public Property Parent2Email() As String
        Get
            Return _Parent2Email
        End Get
        Set(value As String)
            If Not Object.Equals(_Parent2Email, value) Then
                ChangeTracker.RecordOriginalValue("Parent2Email", _Parent2Email)
                _Parent2Email = value
                OnPropertyChanged("Parent2Email")
            End If
        End Set
    End Property
    Private _Parent2Email As String

    <DataMember()> _
    Public Property UPID() As String
        Get
            Return _UPID
        End Get
        Set(value As String)
            ' UPID is a plain string with no format rule here, and it plays no part in EntityKey
            ' or GetRecordKey.
            If Not Object.Equals(_UPID, value) Then
                ChangeTracker.RecordOriginalValue("UPID", _UPID)
                _UPID = value
                OnPropertyChanged("UPID")
            End If
        End Set
    End Property
    Private _UPID As String

    <DataMember()> _
    Public Property SEN() As String
        Get
            Return _SEN
        End Get
        Set(value As String)
            ' SEN holds text. Its Boolean counterpart hasSEN is a separate member, and setting one
            ' does not change the other.
            If Not Object.Equals(_SEN, value) Then
                ChangeTracker.RecordOriginalValue("SEN", _SEN)
                _SEN = value
                OnPropertyChanged("SEN")
            End If
        End Set
    End Property
    Private _SEN As String

    <DataMember()> _
    Public Property LookedAfterChild() As Boolean
        Get
            Return _LookedAfterChild
        End Get
        Set(value As Boolean)
            ' Boolean fields start as False, so assigning False on a new instance is no change and
            ' records nothing; the first True records False as the original.
            If Not Object.Equals(_LookedAfterChild, value) Then
                ChangeTracker.RecordOriginalValue("LookedAfterChild", _LookedAfterChild)
                _LookedAfterChild = value
                OnPropertyChanged("LookedAfterChild")
            End If
        End Set
    End Property
    Private _LookedAfterChild As Boolean

    <DataMember()> _
    Public Property EmergencyContactNo() As String
        Get
            Return _EmergencyContactNo
        End Get
        Set(value As String)
            ' EmergencyContactNo is free text and does not refer to either parent's contact ID.
            If Not Object.Equals(_EmergencyContactNo, value) Then
                ChangeTracker.RecordOriginalValue("EmergencyContactNo", _EmergencyContactNo)
                _EmergencyContactNo = value
                OnPropertyChanged("EmergencyContactNo")
            End If
        End Set
    End Property
    Private _EmergencyContactNo As String

    <DataMember()> _
    Public Property FreeSchoolMeals() As Boolean
        Get
            Return _FreeSchoolMeals
        End Get
        Set(value As Boolean)
            ' Toggling the flag twice, False to True then back, gives two changes. The state stays
            ' Modified after the second even though the value matches the first original again.
            If Not Object.Equals(_FreeSchoolMeals, value) Then
                ChangeTracker.RecordOriginalValue("FreeSchoolMeals", _FreeSchoolMeals)
                _FreeSchoolMeals = value
                OnPropertyChanged("FreeSchoolMeals")
            End If
        End Set
    End Property
    Private _FreeSchoolMeals As Boolean

    <DataMember()> _
    Public Property ConsentDate1() As Date?
        Get
            Return _ConsentDate1
        End Get
        Set(value As Date?)
            ' The four consent dates are separate members, each recorded under its own name, so
            ' setting ConsentDate2 leaves ConsentDate1's recorded original untouched.
            If Not Object.Equals(_ConsentDate1, value) Then
                ChangeTracker.RecordOriginalValue("ConsentDate1", _ConsentDate1)
                _ConsentDate1 = value
                OnPropertyChanged("ConsentDate1")
            End If
        End Set
    End Property
    Private _ConsentDate1 As Date?

    <DataMember()> _
    Public Property ConsentDate2() As Date?
        Get
            Return _ConsentDate2
        End Get
        Set(value As Date?)
            If Not Object.Equals(_ConsentDate2, value) Then
                ChangeTracker.RecordOriginalValue("ConsentDate2", _ConsentDate2)
                _ConsentDate2 = value
                OnPropertyChanged("ConsentDate2")
            End If
        End Set
    End Property
    Private _ConsentDate2 As Date?

    <DataMember()> _
    Public Property ConsentDate3() As Date?
        Get
            Return _ConsentDate3
        End Get
        Set(value As Date?)
            If Not Object.Equals(_ConsentDate3, value) Then
                ChangeTracker.RecordOriginalValue("ConsentDate3", _ConsentDate3)
                _ConsentDate3 = value
                OnPropertyChanged("ConsentDate3")
            End If
        End Set
    End Property
    Private _ConsentDate3 As Date?

    <DataMember()> _
    Public Property ConsentDate4() As Date?
        Get
            Return _ConsentDate4
        End Get
        Set(value As Date?)
            If Not Object.Equals(_ConsentDate4, value) Then
                ChangeTracker.RecordOriginalValue("ConsentDate4", _ConsentDate4)
                _ConsentDate4 = value
                OnPropertyChanged("ConsentDate4")
            End If
        End Set
    End Property
    Private _ConsentDate4 As Date?

    <DataMember()> _
    Public Property ChargeCategory() As String
        Get
            Return _ChargeCategory
        End Get
        Set(value As String)
            ' ChargeCategory is stored as free text, with no lookup against a list before it is
            ' tracked.
            If Not Object.Equals(_ChargeCategory, value) Then
                ChangeTracker.RecordOriginalValue("ChargeCategory", _ChargeCategory)
                _ChargeCategory = value
                OnPropertyChanged("ChargeCategory")
            End If
        End Set
    End Property
    Private _ChargeCategory As String

    <DataMember()> _
    Public Property Adult() As Boolean
        Get
            Return _Adult
        End Get
        Set(value As Boolean)
            ' Adult is stored apart from DOB and Age and is not derived from either here.
            If Not Object.Equals(_Adult, value) Then
                ChangeTracker.RecordOriginalValue("Adult", _Adult)
                _Adult = value
                OnPropertyChanged("Adult")
            End If
        End Set
    End Property
    Private _Adult As Boolean

    <DataMember()> _
    Public Property Title() As String
        Get
            Return _Title
        End Get
        Set(value As String)
            If Not Object.Equals(_Title, value) Then
                ChangeTracker.RecordOriginalValue("Title", _Title)
                _Title = value
                OnPropertyChanged("Title")
            End If
        End Set
    End Property
    Private _Title As String

    <DataMember()> _
    Public Property EthnicGroup() As String
        Get
            Return _EthnicGroup
        End Get
        Set(value As String)
            If Not Object.Equals(_EthnicGroup, value) Then
                ChangeTracker.RecordOriginalValue("EthnicGroup", _EthnicGroup)
                _EthnicGroup = value
                OnPropertyChanged("EthnicGroup")
            End If
        End Set
    End Property
    Private _EthnicGroup As String

    <DataMember()> _
    Public Property Email() As String
        Get
            Return _Email
        End Get
        Set(value As String)
            If Not Object.Equals(_Email, value) Then
                ChangeTracker.RecordOriginalValue("Email", _Email)
                _Email = value
                OnPropertyChanged("Email")
            End If
        End Set
    End Property
    Private _Email As String

    <DataMember()> _
    Public Property Mobile1() As String
        Get
            Return _Mobile1
        End Get
        Set(value As String)
            If Not Object.Equals(_Mobile1, value) Then
                ChangeTracker.RecordOriginalValue("Mobile1", _Mobile1)
                _Mobile1 = value
                OnPropertyChanged("Mobile1")
            End If
        End Set
    End Property
    Private _Mobile1 As String

    <DataMember()> _
    Public Property RequiresFinanceSync() As Boolean
        Get
            Return _RequiresFinanceSync
        End Get
        Set(value As Boolean)
            ' Setting this flag is itself an edit: it records the old flag and moves the state to
            ' Modified, like any other property.
            If Not Object.Equals(_RequiresFinanceSync, value) Then
                ChangeTracker.RecordOriginalValue("RequiresFinanceSync", _RequiresFinanceSync)
                _RequiresFinanceSync = value
                OnPropertyChanged("RequiresFinanceSync")
            End If
        End Set
    End Property
    Private _RequiresFinanceSync As Boolean

    <DataMember()> _
    Public Property PupilID() As Guid
        Get
            Return _PupilID
        End Get
        Set(value As Guid)
            ' Guid comparison is by value, so assigning a separate Guid with the same value is
            ' skipped. Because EntityKey returns PupilID, a change here changes the value
            ' EntityKey reports.
            If Not Object.Equals(_PupilID, value) Then
                ChangeTracker.RecordOriginalValue("PupilID", _PupilID)
                _PupilID = value
                OnPropertyChanged("PupilID")
            End If
        End Set
    End Property
    Private _PupilID As Guid

    <DataMember()> _
    Public Property Parent1ContactID() As Guid?
        Get
            Return _Parent1ContactID
        End Get
        Set(value As Guid?)
            ' For Guid? the rules are: Nothing to Nothing is skipped, and clearing a held contact
            ' ID to Nothing is a change, with the old Guid recorded as the original.
            If Not Object.Equals(_Parent1ContactID, value) Then
                ChangeTracker.RecordOriginalValue("Parent1ContactID", _Parent1ContactID)
                _Parent1ContactID = value
                OnPropertyChanged("Parent1ContactID")
            End If
        End Set
    End Property
    Private _Parent1ContactID As Guid?

    <DataMember()> _
    Public Property Parent2ContactID() As Guid?
        Get
            Return _Parent2ContactID
        End Get
        Set(value As Guid?)
            If Not Object.Equals(_Parent2ContactID, value) Then
                ChangeTracker.RecordOriginalValue("Parent2ContactID", _Parent2ContactID)
                _Parent2ContactID = value
                OnPropertyChanged("Parent2ContactID")
            End If
        End Set
    End Property
    Private _Parent2ContactID As Guid?

    <DataMember()> _
    Public Property hasSEN() As Boolean
        Get
            Return _hasSEN
        End Get
        Set(value As Boolean)
            ' hasSEN is its own Boolean and is not derived from the SEN text above.
            If Not Object.Equals(_hasSEN, value) Then
                ChangeTracker.RecordOriginalValue("hasSEN", _hasSEN)
                _hasSEN = value
                OnPropertyChanged("hasSEN")
            End If
        End Set
    End Property
    Private _hasSEN As Boolean

    <DataMember()> _
    Public Property Disability() As Boolean
        Get
            Return _Disability
        End Get
        Set(value As Boolean)
            If Not Object.Equals(_Disability, value) Then
                ChangeTracker.RecordOriginalValue("Disability", _Disability)
                _Disability = value
                OnPropertyChanged("Disability")
            End If
        End Set
    End Property
    Private _Disability As Boolean

    <DataMember()> _
    Public Property PupilSchool() As Guid?
        Get
            Return _PupilSchool
        End Get
        Set(value As Guid?)
            ' PupilSchool and SchoolID are both nullable Guids, set and tracked independently;
            ' nothing here keeps them equal.
            If Not Object.Equals(_PupilSchool, value) Then
                ChangeTracker.RecordOriginalValue("PupilSchool", _PupilSchool)
                _PupilSchool = value
                OnPropertyChanged("PupilSchool")
            End If
        End Set
    End Property
    Private _PupilSchool As Guid?

    <DataMember()> _
    Public Property SchoolID() As Guid?
        Get
            Return _SchoolID
        End Get
        Set(value As Guid?)
            If Not Object.Equals(_SchoolID, value) Then
                ChangeTracker.RecordOriginalValue("SchoolID", _SchoolID)
                _SchoolID = value
                OnPropertyChanged("SchoolID")
            End If
        End Set
    End Property
    Private _SchoolID As Guid?

    <DataMember()> _
    Public Property School() As String
        Get
            Return _School
        End Get
        Set(value As String)
            ' School holds a name as text next to SchoolID. Assigning SchoolID does not fill in
            ' this name or DFENumber.
            If Not Object.Equals(_School, value) Then
                ChangeTracker.RecordOriginalValue("School", _School)
                _School = value
                OnPropertyChanged("School")
            End If
        End Set
    End Property
    Private _School As String

    <DataMember()> _
    Public Property DFENumber() As String
        Get
            Return _DFENumber
        End Get
        Set(value As String)
            If Not Object.Equals(_DFENumber, value) Then
                ChangeTracker.RecordOriginalValue("DFENumber", _DFENumber)
                _DFENumber = value
                OnPropertyChanged("DFENumber")
            End If
        End Set
    End Property
    Private _DFENumber As String

    <DataMember()> _
    Public Property SchoolDepartment() As String
        Get
            Return _SchoolDepartment
        End Get
        Set(value As String)
            If Not Object.Equals(_SchoolDepartment, value) Then
                ChangeTracker.RecordOriginalValue("SchoolDepartment", _SchoolDepartment)
                _SchoolDepartment = value
                OnPropertyChanged("SchoolDepartment")
            End If
        End Set
    End Property
    Private _SchoolDepartment As String

    <DataMember()> _
    Public Property SchoolStartDate() As Date?
        Get
            Return _SchoolStartDate
        End Get
        Set(value As Date?)
            ' Nothing ties SchoolStartDate to SchoolEndDate, so an end date earlier than the start
            ' date is stored as given.
            If Not Object.Equals(_SchoolStartDate, value) Then
                ChangeTracker.RecordOriginalValue("SchoolStartDate", _SchoolStartDate)
                _SchoolStartDate = value
                OnPropertyChanged("SchoolStartDate")
            End If
        End Set
    End Property
    Private _SchoolStartDate As Date?

    <DataMember()> _
    Public Property SchoolEndDate() As Date?
        Get
            Return _SchoolEndDate
        End Get
        Set(value As Date?)
            If Not Object.Equals(_SchoolEndDate, value) Then
                ChangeTracker.RecordOriginalValue("SchoolEndDate", _SchoolEndDate)
                _SchoolEndDate = value
                OnPropertyChanged("SchoolEndDate")
            End If
        End Set
    End Property
    Private _SchoolEndDate As Date?

    <DataMember()> _
    Public Property NextSchoolID() As Guid?
        Get
            Return _NextSchoolID
        End Get
        Set(value As Guid?)
            ' NextSchoolID and NextSchool are set separately; assigning the ID does not fill in
            ' the name, DFE number or department.
            If Not Object.Equals(_NextSchoolID, value) Then
                ChangeTracker.RecordOriginalValue("NextSchoolID", _NextSchoolID)
                _NextSchoolID = value
                OnPropertyChanged("NextSchoolID")
            End If
        End Set
    End Property
    Private _NextSchoolID As Guid?

    <DataMember()> _
    Public Property NextSchool() As String
        Get
            Return _NextSchool
        End Get
        Set(value As String)
            If Not Object.Equals(_NextSchool, value) Then
                ChangeTracker.RecordOriginalValue("NextSchool", _NextSchool)
                _NextSchool = value
                OnPropertyChanged("NextSchool")
            End If
        End Set
    End Property
    Private _NextSchool As String

    <DataMember()> _
    Public Property NextSchoolDFENumber() As String
        Get
            Return _NextSchoolDFENumber
        End Get
        Set(value As String)
            If Not Object.Equals(_NextSchoolDFENumber, value) Then
                ChangeTracker.RecordOriginalValue("NextSchoolDFENumber", _NextSchoolDFENumber)
                _NextSchoolDFENumber = value
                OnPropertyChanged("NextSchoolDFENumber")
            End If
        End Set
    End Property
    Private _NextSchoolDFENumber As String

    <DataMember()> _
    Public Property NextSchoolDepartment() As String
        Get
            Return _NextSchoolDepartment
        End Get
        Set(value As String)
            If Not Object.Equals(_NextSchoolDepartment, value) Then
                ChangeTracker.RecordOriginalValue("NextSchoolDepartment", _NextSchoolDepartment)
                _NextSchoolDepartment = value
                OnPropertyChanged("NextSchoolDepartment")
            End If
        End Set
    End Property
    Private _NextSchoolDepartment As String

    <DataMember()> _
    Public Property NextSchoolStartDate() As Date?
        Get
            Return _NextSchoolStartDate
        End Get
        Set(value As Date?)
            ' The next-school dates are independent of the current-school dates, with no check
            ' that one period follows the other.
            If Not Object.Equals(_NextSchoolStartDate, value) Then
                ChangeTracker.RecordOriginalValue("NextSchoolStartDate", _NextSchoolStartDate)
                _NextSchoolStartDate = value
                OnPropertyChanged("NextSchoolStartDate")
            End If
        End Set
    End Property
    Private _NextSchoolStartDate As Date?

    <DataMember()> _
    Public Property NextSchoolEndDate() As Date?
        Get
            Return _NextSchoolEndDate
        End Get
        Set(value As Date?)
            If Not Object.Equals(_NextSchoolEndDate, value) Then
                ChangeTracker.RecordOriginalValue("NextSchoolEndDate", _NextSchoolEndDate)
                _NextSchoolEndDate = value
                OnPropertyChanged("NextSchoolEndDate")
            End If
        End Set
    End Property
    Private _NextSchoolEndDate As Date?

    <DataMember()> _
    Public Property Archive() As Boolean
        Get
            Return _Archive
        End Get
        Set(value As Boolean)
            ' Archiving goes through the same path as other edits. It sets the state to Modified
            ' and does not set it to Deleted.
            If Not Object.Equals(_Archive, value) Then
                ChangeTracker.RecordOriginalValue("Archive", _Archive)
                _Archive = value
                OnPropertyChanged("Archive")
            End If
        End Set
    End Property
    Private _Archive As Boolean

#End Region

#Region "Navigation Properties"

#End Region

#Region "Object State Management"

    ''' <summary>
    ''' Does no setup, so every field keeps its type's default and no tracker exists until
    ''' ChangeTracker is first read. DataContractSerializer does not run this constructor when
    ''' reading either, so the tracker is created in the getter instead.
    ''' </summary>
    Public Sub New()


    End Sub

    ''' <summary>
    ''' Uses PupilID as the key, not PupilNo. Both are settable, so the key follows the last PupilID
    ''' assigned.
    ''' </summary>
    Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
        Return Me.PupilID
    End Function

    ''' <summary>
    ''' Returns the same fixed string for every instance, whatever its fields hold.
    ''' </summary>
    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        Return ""
    End Function

    ''' <summary>
    ''' Builds a fresh list on each call, so callers may add or remove names without affecting later
    ''' calls. The 47 names come in insertion order and are a subset of the DataMember properties.
    ''' PupilNo, LastName, PupilID, the pupil's own address lines, Email, Mobile1, School, DFENumber
    ''' and Archive are not in it.
    ''' </summary>
    Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties

        Dim AllProperties As New List(Of String)
        ' The names are plain strings, so renaming a property still compiles but leaves a stale
        ' entry here. Each entry must match a property name exactly.
        AllProperties.Add("DOB")
        AllProperties.Add("Age")
        AllProperties.Add("YearGroup")
        AllProperties.Add("KeyStage")
        AllProperties.Add("PostCodeArea")
        AllProperties.Add("Parent1RelationshipTypeDsc")
        AllProperties.Add("Parent1Title")
        AllProperties.Add("Parent1FirstName")
        AllProperties.Add("Parent1LastName")
        AllProperties.Add("Parent1LandLine1")
        AllProperties.Add("Parent1LandLine2")
        AllProperties.Add("Parent1Mobile1")
        AllProperties.Add("Parent1AddressLine1")
        AllProperties.Add("Parent1AddressLine2")
        AllProperties.Add("Parent1Town")
        AllProperties.Add("Parent1County")
        AllProperties.Add("Parent1PostCode")
        AllProperties.Add("Parent1Country")
        AllProperties.Add("Parent1Email")
        AllProperties.Add("Parent2RelationshipTypeDsc")
        AllProperties.Add("Parent2Title")
        AllProperties.Add("Parent2FirstName")
        AllProperties.Add("Parent2LastName")
        AllProperties.Add("Parent2LandLine1")
        AllProperties.Add("Parent2Mobile1")
        AllProperties.Add("Parent2AddressLine1")
        AllProperties.Add("Parent2AddressLine2")
        AllProperties.Add("Parent2Town")
        AllProperties.Add("Parent2County")
        AllProperties.Add("Parent2PostCode")
        AllProperties.Add("Parent2Country")
        AllProperties.Add("Parent2Email")
        AllProperties.Add("ConsentDate1")
        AllProperties.Add("ConsentDate2")
        AllProperties.Add("ConsentDate3")
        AllProperties.Add("ConsentDate4")
        AllProperties.Add("ChargeCategory")
        AllProperties.Add("EthnicGroup")
        AllProperties.Add("Parent1ContactID")
        AllProperties.Add("Parent2ContactID")

        ' School placement entries: only the Guid and date members for the current and next school
        ' are listed. The text fields School, SchoolDepartment, NextSchool, NextSchoolDepartment
        ' and both DFE numbers are not.
        AllProperties.Add("PupilSchool")
        AllProperties.Add("SchoolID")
        AllProperties.Add("SchoolStartDate")
        AllProperties.Add("SchoolEndDate")
        AllProperties.Add("NextSchoolID")
        AllProperties.Add("NextSchoolStartDate")
        AllProperties.Add("NextSchoolEndDate")

        Return AllProperties
    End Function

    ''' <summary>
    ''' Returns Nothing for every name, so callers get no parent type for any foreign key of this
    ''' class. The name is lowercased first, which throws NullReferenceException if
    ''' ForeignKeyPropertyName is Nothing.
    ''' </summary>
    Public Function GetParentEntityType(ForeignKeyPropertyName As String) As System.Type Implements IObjectWithChangeTracker.GetParentEntityType
        Dim l_ForeignKey = ForeignKeyPropertyName.ToLower
        Dim l_ParentEntity As Type = Nothing
        Return l_ParentEntity
    End Function

    ''' <summary>
    ''' Returns the same fixed string for every instance.
    ''' </summary>
    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return ""
    End Function

    ''' <summary>
    ''' Reads Entity's type, which throws NullReferenceException when Entity is Nothing. Any other
    ''' entity gives False, since this class declares no navigation collections to add to.
    ''' </summary>
    Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
        Dim l_EntityType As System.Type = Entity.GetType
        Return False
    End Function

    ''' <summary>
    ''' Works like AddEntityToCollection: Nothing throws when GetType is called, and every other
    ''' entity gives False with nothing removed.
    ''' </summary>
    Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
        Dim l_EntityType As System.Type = Entity.GetType
        Return False
    End Function

    ''' <summary>
    ''' Makes a deep copy by writing this object through DataContractSerializer into memory and
    ''' reading it back. Only DataMember members, ChangeTracker among them, reach the copy, and
    ''' reading runs OnDeserializingMethod and OnDeserializedMethod on the new instance but not its
    ''' constructor.
    ''' </summary>
    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
        Dim l_Serializer As New System.Runtime.Serialization.DataContractSerializer(GetType(vwPupil))
        ' The Using block disposes the stream once the copy has been read, and the returned object
        ' does not depend on the stream afterwards.
        Using l_Stream As New System.IO.MemoryStream()
            l_Serializer.WriteObject(l_Stream, Me)
            ' Writing leaves the position at the end of the stream. Without rewinding to 0,
            ' ReadObject would start at the end and find no object to read.
            l_Stream.Position = 0
            ' DirectCast succeeds because the serializer was built for vwPupil and reads back
            ' exactly what it just wrote.
            Dim l_Entity As vwPupil = DirectCast(l_Serializer.ReadObject(l_Stream), vwPupil)
            Return l_Entity
        End Using
    End Function

    ''' <summary>
    ''' Unchanged or Modified becomes Modified on any property change, while Added and Deleted are
    ''' kept, so an entity awaiting insert is not turned into an update and a deleted one is not
    ''' revived. For example, an Added pupil whose FirstName changes stays Added, though the setter
    ''' still records the original value before this runs.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanged(propertyName As String)
        If (ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted) Then
            ChangeTracker.State = ObjectState.Modified
        End If
        ' The event is raised whatever the state, so bindings refresh even for Added or Deleted
        ' entities.
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Notifies listeners about a navigation property but leaves the tracker state as it is, unlike
    ''' OnPropertyChanged.
    ''' </summary>
    Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Declared Private but bound to INotifyPropertyChanged.PropertyChanged, so listeners subscribe
    ''' through the interface, for example a binding engine that casts the object to
    ''' INotifyPropertyChanged.
    ''' </summary>
    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

#Region "ChangeTracking "

#End Region

    ''' <summary>
    ''' Marked DataMember, so the tracker is written and read with the entity's data. The getter
    ''' never returns Nothing: a missing tracker is created and hooked up before it is returned, so
    ''' setters and OnPropertyChanged can call into it without checks.
    ''' </summary>
    <DataMember()> _
    Public Property ChangeTracker As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
        Get
            If _changeTracker Is Nothing Then
                _changeTracker = New ObjectChangeTracker
                ' Hooking the handler at creation means a lazily made tracker reports Deleted to
                ' this entity, just like one assigned through the setter.
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            Return _changeTracker
        End Get
        Set(value As ObjectChangeTracker)
            ' Unhooking the old tracker first stops it from calling HandleObjectStateChanging on
            ' this entity after it is replaced. Without this, both the old and the new tracker
            ' would reach the handler.
            If _changeTracker IsNot Nothing Then
                RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            _changeTracker = value
            ' Assigning Nothing is allowed. The field is cleared with no handler, and the next
            ' read of the getter creates and hooks a new tracker.
            If _changeTracker IsNot Nothing Then
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
        End Set
    End Property
    ''' <summary>
    ''' NonSerialized affects only formatters that follow Serializable; DataContractSerializer
    ''' reaches the tracker through the DataMember property instead.
    ''' </summary>
    <NonSerialized> _
    Private _changeTracker As ObjectChangeTracker

    ''' <summary>
    ''' Only a new state of Deleted does anything here, and then the entity drops its navigation
    ''' properties. Every other new state is ignored.
    ''' </summary>
    Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
        If e.NewState = ObjectState.Deleted Then
            ClearNavigationProperties()
        End If
    End Sub

    ''' <summary>
    ''' Subclasses can read it, but only this class can set it, through the two deserialization
    ''' callbacks below.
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

    <OnDeserializing()> _
    Public Sub OnDeserializingMethod(context As StreamingContext)
        ' OnDeserializing runs before any member is read, so IsDeserializing is True while the
        ' serializer calls the property setters.
        IsDeserializing = True
    End Sub

    <OnDeserialized()> _
    Public Sub OnDeserializedMethod(context As StreamingContext)
        ' Clears the flag once all members are read, then turns tracking on. Reading ChangeTracker
        ' here creates a tracker if the stream held none, so every deserialized instance ends with
        ' a tracker whose ChangeTrackingEnabled is True.
        IsDeserializing = False
        ChangeTracker.ChangeTrackingEnabled = True
    End Sub

    ''' <summary>
    ''' Empty here because the class declares no navigation properties. A subclass can override it
    ''' to clear its own when the tracker reports Deleted.
    ''' </summary>
    Protected Overridable Sub ClearNavigationProperties()
    End Sub

#End Region


End Class
End Namespace
