' Holds one flat record of hire or loan details (agreement dates, hirer, debtor, pupil, teacher,
' school, activity rate and several Guid keys) as an object that can be data-bound, serialized
' with DataContractSerializer and change-tracked. Every property setter follows the same path:
' compare with the stored value, record the old value in the ObjectChangeTracker, store the new
' value, then call OnPropertyChanged. OnPropertyChanged moves the tracker to Modified unless the
' object is Added or Deleted, and raises PropertyChanged. The tracker is created lazily by the
' ChangeTracker property, which also wires HandleObjectStateChanging so that a move to Deleted
' runs the ClearNavigationProperties hook. The parent and child collection methods match no type
' and give their default answers, and Clone copies the object by serializing it to memory and
' reading it back.
Imports System.ComponentModel
Imports System.IO
Imports System.Runtime.Serialization
Imports System.Xml.Serialization

Namespace Models

''' <summary>
''' DataContract with IsReference:=True makes the serializer write each object once and refer back
''' to it on repeats, so shared or circular references keep their shape when Clone round-trips the
''' object.
''' </summary>
<Serializable()>
<DataContract(IsReference:=True)>
Public Class vwResourceHireLoan
    Implements IObjectWithChangeTracker, INotifyPropertyChanged

#Region "Interfaces"

    ''' <summary>
    ''' The key reported to the change-tracking layer is ContactID alone. Two instances with the
    ''' same contact therefore share a key even when HireID or ResourceHireLoanAssignment differ,
    ''' and a new instance reports Guid.Empty until ContactID is set.
    ''' </summary>
    Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
        Return _contactID
    End Function

    ''' <summary>
    ''' No field takes part; every instance returns the same empty string.
    ''' </summary>
    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        Return ""
    End Function

    ''' <summary>
    ''' Builds a new list on each call, so a caller may change it without affecting later calls. The
    ''' twenty names are in a fixed order and cover only part of the data members. HireType, the
    ''' Hirer fields, ContactID, ResourceID, DateOfAgreement, the two notes, IsHire, HireID and the
    ''' two ResourceHireLoan Guids are not listed. A property that should be reported here has to be
    ''' appended by hand, because nothing reads the attributes.
    ''' </summary>
    Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        Dim oReturnValue As New List(Of String)

        oReturnValue.Add("DateHireAgreementEnds")
        oReturnValue.Add("DatePrintHireAgreement")
        oReturnValue.Add("DateSignedHireAgreement")
        oReturnValue.Add("PupilName")
        oReturnValue.Add("TeacherName")
        oReturnValue.Add("DebtorName")
        oReturnValue.Add("DebtorAddress1")
        oReturnValue.Add("DebtorAddress2")
        oReturnValue.Add("DebtorTown")
        oReturnValue.Add("DebtorCounty")
        oReturnValue.Add("DebtorPostCode")
        oReturnValue.Add("School")
        oReturnValue.Add("DateProvided")
        oReturnValue.Add("DateReturned")
        oReturnValue.Add("ActivityRateDsc")
        oReturnValue.Add("ActivityRateShortDsc")
        oReturnValue.Add("HireorLoan")
        oReturnValue.Add("TeacherID")
        oReturnValue.Add("Debtor")
        oReturnValue.Add("DateReturnDue")
        Return oReturnValue

    End Function

    ''' <summary>
    ''' The name is lower-cased before matching, so any case arm must be written in lower case. With
    ''' only Case Else present, every name in any casing yields Nothing. A Nothing argument raises
    ''' NullReferenceException at ToLower before the Select is reached.
    ''' </summary>
    Public Function GetParentEntityType(ForeignKeyPropertyName As String) As System.Type Implements IObjectWithChangeTracker.GetParentEntityType
        Dim oFK As String = ForeignKeyPropertyName.ToLower
        Select Case oFK

            Case Else
                Return Nothing

        End Select

    End Function

    ''' <summary>
    ''' Like GetRecordKey, this reads no field and returns the same empty string for every instance.
    ''' </summary>
    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return ""
    End Function

    ''' <summary>
    ''' Dispatches on the short type name (Type.Name, without namespace). With no named arms, every
    ''' entity is refused with False and nothing is stored. Entity must not be Nothing, because
    ''' GetType is called on it before the Select.
    ''' </summary>
    Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
        Dim oType As Type = Entity.GetType

        Select Case oType.Name

            Case Else
                Return False

        End Select

    End Function

    ''' <summary>
    ''' Mirrors AddEntityToCollection: the same dispatch on the type name, the same False for every
    ''' type, and the same need for a non-Nothing Entity.
    ''' </summary>
    Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
        Dim oType As Type = Entity.GetType

        Select Case oType.Name

            Case Else
                Return False

        End Select

    End Function

    ''' <summary>
    ''' Copies the object by writing it to memory with DataContractSerializer and reading it back.
    ''' Only DataMember properties travel, and ChangeTracker is one of them. The deserialization
    ''' callbacks below run on the copy, so the copy ends with change tracking enabled.
    ''' </summary>
    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone

        ' The serializer is built for vwResourceHireLoan, and no other known types are supplied to
        ' it.
        Dim xmlSerialiser As New DataContractSerializer(GetType(vwResourceHireLoan))

        Using stream As New MemoryStream

            xmlSerialiser.WriteObject(stream, Me)

            ' WriteObject leaves the stream positioned at its end. Rewinding to 0 lets ReadObject
            ' parse from the first byte instead of meeting end of stream.
            stream.Position = 0

            ' CType narrows the read result to vwResourceHireLoan, and the return then widens it
            ' to the interface type. The Using block disposes the stream only after the read has
            ' finished.
            Return CType(xmlSerialiser.ReadObject(stream), vwResourceHireLoan)

        End Using

    End Function

#End Region

#Region "Primitive Properties"

    <DataMember()>
    Public Property HireType As String
        Get
            Return _hireType
        End Get
        Set(value As String)
            ' Object.Equals compares by value. Nothing against Nothing counts as equal, but
            ' Nothing against "" does not. The comparison is case-sensitive, so changing "hire" to
            ' "Hire" counts as a change. When the values are equal, nothing is recorded and no
            ' event fires.
            If Not Object.Equals(_hireType, value) Then
                ' The old value must be recorded before the field is overwritten; otherwise the
                ' new value would be stored as the original. For example, setting HireType from
                ' "Hire" to "Loan" records "Hire" under "HireType", stores "Loan" and raises the
                ' change. Setting "Loan" a second time stops at the Equals test.
                ChangeTracker.RecordOriginalValue("HireType", _hireType)
                _hireType = value
                OnPropertyChanged("HireType")
            End If
        End Set
    End Property
    Private _hireType As String

    <DataMember()>
    Public Property DateHireAgreementEnds As Date?
        Get
            Return _dateHireAgreementEnds
        End Get
        Set(value As Date?)
            ' For Date? values, setting the same date again is ignored. A different time of day
            ' counts as a change. Moving from Nothing to a date, or from a date back to Nothing,
            ' records the old value and raises the change.
            If Not Object.Equals(_dateHireAgreementEnds, value) Then
                ChangeTracker.RecordOriginalValue("DateHireAgreementEnds", _dateHireAgreementEnds)
                _dateHireAgreementEnds = value
                OnPropertyChanged("DateHireAgreementEnds")
            End If
        End Set
    End Property
    Private _dateHireAgreementEnds As Date?

    <DataMember()>
    Public Property DatePrintHireAgreement As Date?
        Get
            Return _datePrintHireAgreement
        End Get
        Set(value As Date?)
            If Not Object.Equals(_datePrintHireAgreement, value) Then
                ChangeTracker.RecordOriginalValue("DatePrintHireAgreement", _datePrintHireAgreement)
                _datePrintHireAgreement = value
                OnPropertyChanged("DatePrintHireAgreement")
            End If
        End Set
    End Property
    Private _datePrintHireAgreement As Date?

    <DataMember()>
    Public Property DateSignedHireAgreement As Date?
        Get
            Return _dateSignedHireAgreement
        End Get
        Set(value As Date?)
            If Not Object.Equals(_dateSignedHireAgreement, value) Then
                ChangeTracker.RecordOriginalValue("DateSignedHireAgreement", _dateSignedHireAgreement)
                _dateSignedHireAgreement = value
                OnPropertyChanged("DateSignedHireAgreement")
            End If
        End Set
    End Property
    Private _dateSignedHireAgreement As Date?

    <DataMember()>
    Public Property HirerName As String
        Get
            Return _hirerName
        End Get
        Set(value As String)
            If Not Object.Equals(_hirerName, value) Then
                ' In every setter, the literal passed to RecordOriginalValue and OnPropertyChanged
                ' must match the property name exactly. A renamed property with a stale literal
                ' would record and announce its changes under the old name.
                ChangeTracker.RecordOriginalValue("HirerName", _hirerName)
                _hirerName = value
                OnPropertyChanged("HirerName")
            End If
        End Set
    End Property
    Private _hirerName As String

    <DataMember()>
    Public Property HirerAddress1 As String
        Get
            Return _hirerAddress1
        End Get
        Set(value As String)
            If Not Object.Equals(_hirerAddress1, value) Then
                ChangeTracker.RecordOriginalValue("HirerAddress1", _hirerAddress1)
                _hirerAddress1 = value
                OnPropertyChanged("HirerAddress1")
            End If
        End Set
    End Property
    Private _hirerAddress1 As String

    <DataMember()>
    Public Property HirerAddress2 As String
        Get
            Return _hirerAddress2
        End Get
        Set(value As String)
            If Not Object.Equals(_hirerAddress2, value) Then
                ChangeTracker.RecordOriginalValue("HirerAddress2", _hirerAddress2)
                _hirerAddress2 = value
                OnPropertyChanged("HirerAddress2")
            End If
        End Set
    End Property
    Private _hirerAddress2 As String

    <DataMember()>
    Public Property HirerTown As String
        Get
            Return _hirerTown
        End Get
        Set(value As String)
            If Not Object.Equals(_hirerTown, value) Then
                ChangeTracker.RecordOriginalValue("HirerTown", _hirerTown)
                _hirerTown = value
                OnPropertyChanged("HirerTown")
            End If
        End Set
    End Property
    Private _hirerTown As String

    <DataMember()>
    Public Property HirerCounty As String
        Get
            Return _hirerCounty
        End Get
        Set(value As String)
            If Not Object.Equals(_hirerCounty, value) Then
                ChangeTracker.RecordOriginalValue("HirerCounty", _hirerCounty)
                _hirerCounty = value
                OnPropertyChanged("HirerCounty")
            End If
        End Set
    End Property
    Private _hirerCounty As String

    <DataMember()>
    Public Property HirerPostCode As String
        Get
            Return _hirerPostCode
        End Get
        Set(value As String)
            If Not Object.Equals(_hirerPostCode, value) Then
                ChangeTracker.RecordOriginalValue("HirerPostCode", _hirerPostCode)
                _hirerPostCode = value
                OnPropertyChanged("HirerPostCode")
            End If
        End Set
    End Property
    Private _hirerPostCode As String

    <DataMember()>
    Public Property PupilName As String
        Get
            Return _pupilName
        End Get
        Set(value As String)
            If Not Object.Equals(_pupilName, value) Then
                ChangeTracker.RecordOriginalValue("PupilName", _pupilName)
                _pupilName = value
                OnPropertyChanged("PupilName")
            End If
        End Set
    End Property
    Private _pupilName As String

    <DataMember()>
    Public Property TeacherName As String
        Get
            Return _teacherName
        End Get
        Set(value As String)
            If Not Object.Equals(_teacherName, value) Then
                ChangeTracker.RecordOriginalValue("TeacherName", _teacherName)
                _teacherName = value
                OnPropertyChanged("TeacherName")
            End If
        End Set
    End Property
    Private _teacherName As String

    <DataMember()>
    Public Property DebtorName As String
        Get
            Return _debtorName
        End Get
        Set(value As String)
            If Not Object.Equals(_debtorName, value) Then
                ChangeTracker.RecordOriginalValue("DebtorName", _debtorName)
                _debtorName = value
                OnPropertyChanged("DebtorName")
            End If
        End Set
    End Property
    Private _debtorName As String

    <DataMember()>
    Public Property DebtorAddress1 As String
        Get
            Return _debtorAddress1
        End Get
        Set(value As String)
            If Not Object.Equals(_debtorAddress1, value) Then
                ChangeTracker.RecordOriginalValue("DebtorAddress1", _debtorAddress1)
                _debtorAddress1 = value
                OnPropertyChanged("DebtorAddress1")
            End If
        End Set
    End Property
    Private _debtorAddress1 As String

    <DataMember()>
    Public Property DebtorAddress2 As String
        Get
            Return _debtorAddress2
        End Get
        Set(value As String)
            If Not Object.Equals(_debtorAddress2, value) Then
                ChangeTracker.RecordOriginalValue("DebtorAddress2", _debtorAddress2)
                _debtorAddress2 = value
                OnPropertyChanged("DebtorAddress2")
            End If
        End Set
    End Property
    Private _debtorAddress2 As String

    <DataMember()>
    Public Property DebtorTown As String
        Get
            Return _debtorTown
        End Get
        Set(value As String)
            If Not Object.Equals(_debtorTown, value) Then
                ChangeTracker.RecordOriginalValue("DebtorTown", _debtorTown)
                _debtorTown = value
                OnPropertyChanged("DebtorTown")
            End If
        End Set
    End Property
    Private _debtorTown As String

    <DataMember()>
    Public Property DebtorCounty As String
        Get
            Return _debtorCounty
        End Get
        Set(value As String)
            If Not Object.Equals(_debtorCounty, value) Then
                ChangeTracker.RecordOriginalValue("DebtorCounty", _debtorCounty)
                _debtorCounty = value
                OnPropertyChanged("DebtorCounty")
            End If
        End Set
    End Property
    Private _debtorCounty As String

    <DataMember()>
    Public Property DebtorPostCode As String
        Get
            Return _debtorPostCode
        End Get
        Set(value As String)
            If Not Object.Equals(_debtorPostCode, value) Then
                ChangeTracker.RecordOriginalValue("DebtorPostCode", _debtorPostCode)
                _debtorPostCode = value
                OnPropertyChanged("DebtorPostCode")
            End If
        End Set
    End Property
    Private _debtorPostCode As String

    <DataMember()>
    Public Property School As String
        Get
            Return _school
        End Get
        Set(value As String)
            If Not Object.Equals(_school, value) Then
                ChangeTracker.RecordOriginalValue("School", _school)
                _school = value
                OnPropertyChanged("School")
            End If
        End Set
    End Property
    Private _school As String

    <DataMember()>
    Public Property ContactID As Guid
        Get
            Return _contactID
        End Get
        Set(value As Guid)
            ' ContactID is also the value EntityKey returns, so assigning it changes the identity
            ' reported to the change-tracking layer. The previous key is kept through
            ' RecordOriginalValue.
            If Not Object.Equals(_contactID, value) Then
                ChangeTracker.RecordOriginalValue("ContactID", _contactID)
                _contactID = value
                OnPropertyChanged("ContactID")
            End If
        End Set
    End Property
    Private _contactID As Guid

    <DataMember()>
    Public Property ResourceID As Guid
        Get
            Return _resourceID
        End Get
        Set(value As Guid)
            ' Guid properties start at Guid.Empty. On a new object, assigning Guid.Empty is
            ' therefore no change and leaves the state untouched.
            If Not Object.Equals(_resourceID, value) Then
                ChangeTracker.RecordOriginalValue("ResourceID", _resourceID)
                _resourceID = value
                OnPropertyChanged("ResourceID")
            End If
        End Set
    End Property
    Private _resourceID As Guid

    <DataMember()>
    Public Property DateProvided As Date?
        Get
            Return _dateProvided
        End Get
        Set(value As Date?)
            If Not Object.Equals(_dateProvided, value) Then
                ChangeTracker.RecordOriginalValue("DateProvided", _dateProvided)
                _dateProvided = value
                OnPropertyChanged("DateProvided")
            End If
        End Set
    End Property
    Private _dateProvided As Date?

    <DataMember()>
    Public Property DateReturned As Date?
        Get
            Return _dateReturned
        End Get
        Set(value As Date?)
            If Not Object.Equals(_dateReturned, value) Then
                ChangeTracker.RecordOriginalValue("DateReturned", _dateReturned)
                _dateReturned = value
                OnPropertyChanged("DateReturned")
            End If
        End Set
    End Property
    Private _dateReturned As Date?

    <DataMember()>
    Public Property ActivityRateDsc As String
        Get
            Return _activityRateDsc
        End Get
        Set(value As String)
            If Not Object.Equals(_activityRateDsc, value) Then
                ChangeTracker.RecordOriginalValue("ActivityRateDsc", _activityRateDsc)
                _activityRateDsc = value
                OnPropertyChanged("ActivityRateDsc")
            End If
        End Set
    End Property
    Private _activityRateDsc As String

    <DataMember()>
    Public Property ActivityRateShortDsc As String
        Get
            Return _activityRateShortDsc
        End Get
        Set(value As String)
            If Not Object.Equals(_activityRateShortDsc, value) Then
                ChangeTracker.RecordOriginalValue("ActivityRateShortDsc", _activityRateShortDsc)
                _activityRateShortDsc = value
                OnPropertyChanged("ActivityRateShortDsc")
            End If
        End Set
    End Property
    Private _activityRateShortDsc As String

    <DataMember()>
    Public Property HireorLoan As String
        Get
            Return _hireorLoan
        End Get
        Set(value As String)
            If Not Object.Equals(_hireorLoan, value) Then
                ChangeTracker.RecordOriginalValue("HireorLoan", _hireorLoan)
                _hireorLoan = value
                OnPropertyChanged("HireorLoan")
            End If
        End Set
    End Property
    Private _hireorLoan As String

    <DataMember()>
    Public Property TeacherID As Guid?
        Get
            Return _teacherID
        End Get
        Set(value As Guid?)
            ' For Guid? values, Nothing and Guid.Empty are different values. Assigning Guid.Empty
            ' to a TeacherID that is Nothing records Nothing as the original and marks the object
            ' modified.
            If Not Object.Equals(_teacherID, value) Then
                ChangeTracker.RecordOriginalValue("TeacherID", _teacherID)
                _teacherID = value
                OnPropertyChanged("TeacherID")
            End If
        End Set
    End Property
    Private _teacherID As Guid?

    <DataMember()>
    Public Property Debtor As Guid?
        Get
            Return _debtor
        End Get
        Set(value As Guid?)
            If Not Object.Equals(_debtor, value) Then
                ChangeTracker.RecordOriginalValue("Debtor", _debtor)
                _debtor = value
                OnPropertyChanged("Debtor")
            End If
        End Set
    End Property
    Private _debtor As Guid?

    <DataMember()>
    Public Property DateOfAgreement As Date
        Get
            Return _dateOfAgreement
        End Get
        Set(value As Date)
            ' Unlike the other dates here, DateOfAgreement is a plain Date and cannot hold
            ' Nothing. It starts at Date's default value, and assigning Nothing in VB stores that
            ' same default, which the Equals test treats as no change on a new object.
            If Not Object.Equals(_dateOfAgreement, value) Then
                ChangeTracker.RecordOriginalValue("DateOfAgreement", _dateOfAgreement)
                _dateOfAgreement = value
                OnPropertyChanged("DateOfAgreement")
            End If
        End Set
    End Property
    Private _dateOfAgreement As Date

    <DataMember()>
    Public Property DateReturnDue As Date?
        Get
            Return _dateReturnDue
        End Get
        Set(value As Date?)
            If Not Object.Equals(_dateReturnDue, value) Then
                ChangeTracker.RecordOriginalValue("DateReturnDue", _dateReturnDue)
                _dateReturnDue = value
                OnPropertyChanged("DateReturnDue")
            End If
        End Set
    End Property
    Private _dateReturnDue As Date?

    <DataMember()>
    Public Property ResourceHireLoanRequirement As Guid
        Get
            Return _resourceHireLoanRequirement
        End Get
        Set(value As Guid)
            If Not Object.Equals(_resourceHireLoanRequirement, value) Then
                ChangeTracker.RecordOriginalValue("ResourceHireLoanRequirement", _resourceHireLoanRequirement)
                _resourceHireLoanRequirement = value
                OnPropertyChanged("ResourceHireLoanRequirement")
            End If
        End Set
    End Property
    Private _resourceHireLoanRequirement As Guid

    <DataMember()>
    Public Property AssignmentNotes As String
        Get
            Return _assignmentNotes
        End Get
        Set(value As String)
            If Not Object.Equals(_assignmentNotes, value) Then
                ChangeTracker.RecordOriginalValue("AssignmentNotes", _assignmentNotes)
                _assignmentNotes = value
                OnPropertyChanged("AssignmentNotes")
            End If
        End Set
    End Property
    Private _assignmentNotes As String

    <DataMember()>
    Public Property HireNotes As String
        Get
            Return _hireNotes
        End Get
        Set(value As String)
            If Not Object.Equals(_hireNotes, value) Then
                ChangeTracker.RecordOriginalValue("HireNotes", _hireNotes)
                _hireNotes = value
                OnPropertyChanged("HireNotes")
            End If
        End Set
    End Property
    Private _hireNotes As String

    <DataMember()>
    Public Property ResourceHireLoanAssignment As Guid
        Get
            Return _resourceHireLoanAssignment
        End Get
        Set(value As Guid)
            If Not Object.Equals(_resourceHireLoanAssignment, value) Then
                ChangeTracker.RecordOriginalValue("ResourceHireLoanAssignment", _resourceHireLoanAssignment)
                _resourceHireLoanAssignment = value
                OnPropertyChanged("ResourceHireLoanAssignment")
            End If
        End Set
    End Property
    Private _resourceHireLoanAssignment As Guid

    <DataMember()>
    Public Property HireID As Guid
        Get
            Return _hireID
        End Get
        Set(value As Guid)
            If Not Object.Equals(_hireID, value) Then
                ChangeTracker.RecordOriginalValue("HireID", _hireID)
                _hireID = value
                OnPropertyChanged("HireID")
            End If
        End Set
    End Property
    Private _hireID As Guid

    <DataMember()>
    Public Property IsHire As Boolean
        Get
            Return _isHire
        End Get
        Set(value As Boolean)
            ' IsHire starts False, so setting False on a new object records nothing and raises no
            ' event.
            If Not Object.Equals(_isHire, value) Then
                ChangeTracker.RecordOriginalValue("IsHire", _isHire)
                _isHire = value
                OnPropertyChanged("IsHire")
            End If
        End Set
    End Property
    Private _isHire As Boolean

#End Region


    ''' <summary>
    ''' Unchanged or Modified becomes Modified, while Added and Deleted are kept as they are, so a
    ''' property edit never overwrites those two states. The event is raised in every case.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanged(propertyName As String)
        ' Reading ChangeTracker creates the tracker if needed, so this line never sees Nothing.
        If ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted Then
            ChangeTracker.State = ObjectState.Modified
        End If
        ' The event is raised after the state is updated, so a handler that reads
        ' ChangeTracker.State already sees Modified.
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Raises the same event but leaves ChangeTracker.State alone. It serves changes that should
    ''' refresh bound views without marking the record modified.
    ''' </summary>
    Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' The event is declared Private but bound to INotifyPropertyChanged.PropertyChanged.
    ''' Subscribers must therefore attach through the interface, as binding frameworks do.
    ''' </summary>
    Private Event PropertyChanged As PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' The getter never returns Nothing. The first access creates a tracker and subscribes
    ''' HandleObjectStateChanging, so calling any property setter also creates the tracker. The
    ''' setter detaches from the old tracker before attaching to the new one, so the object never
    ''' keeps a stale subscription. Assigning Nothing clears the field, and the next get builds a
    ''' fresh tracker.
    ''' </summary>
    <DataMember()>
    Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
        Get
            ' Because the handler is added only when a tracker is created, repeated reads do not
            ' stack duplicate subscriptions.
            If _changeTracker Is Nothing Then
                _changeTracker = New ObjectChangeTracker()
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            Return _changeTracker
        End Get
        Set(value As ObjectChangeTracker)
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
    ''' NonSerialized affects formatters driven by the Serializable attribute. DataContract
    ''' serialization reaches the tracker through the DataMember on the ChangeTracker property
    ''' instead.
    ''' </summary>
    <NonSerialized()>
    Private _changeTracker As ObjectChangeTracker
    ''' <summary>
    ''' This may be used to verify if the entity is deleted.  If an callback
    ''' function fires then it means the entity is deleted.
    ''' </summary>
    Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
        ' Only a transition to Deleted runs the hook. Every other transition, including the move
        ' to Modified made by OnPropertyChanged, passes through untouched.
        If e.NewState = ObjectState.Deleted Then
            ClearNavigationProperties()
        End If
    End Sub
    ''' <summary>
    ''' used to make sure that the change tracking object isn't trigged by the serialization
    ''' </summary>
    Private _isDeserializing As Boolean
    ''' <summary>
    ''' Derived classes can read the flag, but only this class can set it. It is True between the
    ''' OnDeserializing and OnDeserialized callbacks.
    ''' </summary>
    Protected Property IsDeserializing() As Boolean
        Get
            Return _isDeserializing
        End Get
        Private Set(value As Boolean)
            _isDeserializing = value
        End Set
    End Property
    ''' <summary>
    ''' Turns on the deserializing flag
    ''' 
    ''' need this to stop the change tracker being called before all properties are
    ''' set correctly.
    ''' </summary>
    <OnDeserializing()>
    Public Sub OnDeserializingMethod(ByVal context As StreamingContext)
        ' The serializer calls this before it assigns any data member of this object.
        IsDeserializing = True
    End Sub
    ''' <summary>
    ''' Turns off the deserializing flag
    ''' 
    ''' necessary so that the changetracking starts recording changes
    ''' </summary>
    <OnDeserialized()>
    Public Sub OnDeserializedMethod(ByVal context As StreamingContext)
        ' Runs after every data member has been assigned. Reading ChangeTracker on the next line
        ' creates a tracker if none was deserialized, so the enable call always has a target.
        IsDeserializing = False
        ' Tracking is enabled unconditionally, so a tracker that was serialized with tracking
        ' switched off comes back switched on.
        ChangeTracker.ChangeTrackingEnabled = True
    End Sub
    ''' <summary>
    ''' This may be used to trigger code to be remove references to any class that need to be removed
    ''' prior to the class being deleted.
    ''' </summary>
    Protected Overridable Sub ClearNavigationProperties()

    End Sub

End Class

End Namespace
