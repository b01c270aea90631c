' Defines a serializable, self-tracking entity for one online tuition line. It holds pupil and
' parent contact details, cost and remission amounts, and eleven Guid foreign keys, each paired
' with a navigation reference, plus a child collection of tblPupilTuition items. Every scalar
' setter skips unchanged values, passes the old value to ChangeTracker.RecordOriginalValue and
' then calls OnPropertyChanged, which marks the entity Modified unless it is Added or Deleted.
' Navigation setters store the new reference and call a Fixup method, which moves this line
' between the related entities' tblOnlineTuitionLines collections, copies the related key into the
' matching foreign key and records the old reference, while foreign key setters drop a reference
' whose key no longer matches. The IsDeserializing flag, raised between the OnDeserializing and
' OnDeserialized callbacks, turns that fixup off so a graph read from a stream is not rewired, and
' a move to the Deleted state clears every navigation property.
Imports System
Imports System.Collections.Generic
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports System.Collections.Specialized
Imports System.Runtime.CompilerServices
Imports Tortenix.Manager.DataObject
Namespace Models
''' <summary>
''' Serializable covers formatter-based serialization, while DataContract with IsReference True lets
''' DataContractSerializer write each object once and refer back to it. The graph needs this because
''' related entities point back to this line through their tblOnlineTuitionLines collections. The
''' KnownType list names the related entity types reachable from the navigation properties so the
''' serializer accepts them inside this contract.
''' </summary>
<Serializable()> _
<DataContractAttribute(IsReference:=True)> _
<KnownTypeAttribute(GetType(tblActivity))> _
<KnownTypeAttribute(GetType(tblActivityPlan))> _
<KnownTypeAttribute(GetType(tblEthnicGroup))> _
<KnownTypeAttribute(GetType(tblFunding))> _
<KnownTypeAttribute(GetType(tblOnlineTuition))> _
<KnownTypeAttribute(GetType(tblProspectu))> _
<KnownTypeAttribute(GetType(tblResourceGroup))> _
<KnownTypeAttribute(GetType(tblPupilTuition))> _
<KnownTypeAttribute(GetType(tblActivityRate))> _
<KnownTypeAttribute(GetType(tblContact))> _
<KnownTypeAttribute(GetType(tblTeacher))> _
<KnownTypeAttribute(GetType(tblPupil))> _
Public Class tblOnlineTuitionLine
    Implements IObjectWithChangeTracker, INotifyPropertyChanged

    ''' <summary>
    ''' Assigns through the property setters rather than the fields, so each assignment that differs
    ''' from the field's default runs the full setter. Values equal to the default are dropped by
    ''' the setters' equality checks: OnlineTuitionID = Nothing is Guid.Empty, StartDate =
    ''' DateTime.MinValue and the Nothing nullables all match their defaults. Each "" differs from a
    ''' Nothing string and so calls RecordOriginalValue and OnPropertyChanged. The first setter
    ''' reached also creates the ChangeTracker through its lazy getter.
    ''' </summary>
    Public Sub New()
        ' Goes through the key setter; a new Guid always differs from the empty default, so the
        ' tracking check in that setter is reached on every construction.
        OnlineTuitionLineID = System.Guid.NewGuid()
        OnlineTuitionID = Nothing
        ActivityPlan = Nothing
        PupilID = Nothing
        SchoolClass = ""
        ContactID = Nothing
        Activity = Nothing
        ActivityRate = Nothing
        TeacherID = Nothing
        ' DateTime.MinValue equals the default of an unassigned DateTime field, so this assignment
        ' stores nothing and raises no notification.
        StartDate = System.DateTime.MinValue
        Notes = ""
        ResourceHireRequired = False
        ResourceGroup = Nothing
        TransLineNo = 0
        Cost = 0D
        RemissionAmt = 0D
        Prospectus = Nothing
        Adult = False
        Funding = Nothing
        EthnicGroup = Nothing
        EmergencyContactNo = ""
        Gender = ""
        FirstName = ""
        LastName = ""
        ' Both sides are empty Nullable values, which box to Nothing, so Object.Equals in the
        ' setter returns True and the setter exits.
        DOB = Nothing
        ParentTitle = ""
        ParentFirstName = ""
        ParentLastName = ""
        ParentEmail = ""
        ParentLandLine1 = ""
        ParentMobile1 = ""
        PupilAddressLine1 = ""
        PupilAddressLine2 = ""
        PupilTown = ""
        PupilCounty = ""
        PupilPostCode = ""
    End Sub

    #Region "Primitive Properties"

    <DataMember()> _
    Public Property OnlineTuitionLineID() As System.Guid
        Get
            Return _onlineTuitionLineID
        End Get
        Set(ByVal value As System.Guid)
            ' The key may only change while tracking is off or the state is still Added; in any
            ' other tracked state the assignment throws before the field changes, so an existing
            ' row cannot be re-keyed.
            If _onlineTuitionLineID <> value Then
                If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                    Throw New InvalidOperationException("The property '" & "OnlineTuitionLineID" & "' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If

                ' The key setter never calls RecordOriginalValue, but OnPropertyChanged still runs
                ' and can move the state to Modified.
                _onlineTuitionLineID = value
                OnPropertyChanged("OnlineTuitionLineID")
            End If
        End Set
    End Property
    Private _onlineTuitionLineID As System.Guid
    ''' <summary>
    ''' Reads the backing field directly, so the interface sees the same key as OnlineTuitionLineID
    ''' without going through the property.
    ''' </summary>
    Public Function EntityKey() As System.Guid Implements IObjectWithChangeTracker.EntityKey
        Return _onlineTuitionLineID
    End Function

    <DataMember()> _
    Public Property OnlineTuitionID() As System.Guid
        Get
            Return _onlineTuitionID
        End Get
        Set(ByVal value As System.Guid)
            ' A plain Guid compared with <>, because this foreign key is not nullable and always
            ' holds some value, Guid.Empty when unset.
            If _onlineTuitionID <> value Then
                ' The old value is handed to the tracker before anything else changes, so it is
                ' the value the property held on entry.
                ChangeTracker.RecordOriginalValue("OnlineTuitionID", _onlineTuitionID)
                If Not IsDeserializing Then
                    ' Outside deserialization, a loaded parent whose own key disagrees with the
                    ' new value is detached. Its fixup leaves OnlineTuitionID alone when the
                    ' reference becomes Nothing, so this setter then stores the assigned value,
                    ' and the line is taken out of the old parent's collection.
                    If Me.tblOnlineTuition IsNot Nothing AndAlso Me.tblOnlineTuition.OnlineTuitionID <> value Then
                        Me.tblOnlineTuition = Nothing
                    End If
                End If
                _onlineTuitionID = value
                OnPropertyChanged("OnlineTuitionID")
            End If
        End Set
    End Property
    Private _onlineTuitionID As System.Guid

    <DataMember()> _
    Public Property ActivityPlan() As System.Nullable(Of System.Guid)
        Get
            Return _activityPlan
        End Get
        Set(ByVal value As System.Nullable(Of System.Guid))
            ' Object.Equals boxes both nullables; two empty values both box to Nothing and compare
            ' equal, so assigning an empty value over an empty one does nothing.
            If Not Object.Equals(_activityPlan, value) Then
                ChangeTracker.RecordOriginalValue("ActivityPlan", _activityPlan)
                If Not IsDeserializing Then
                    ' The plan's key is read from tblActivityPlan.ActivityPlan; only a mismatch
                    ' detaches it, so setting the key the plan already has keeps the link.
                    If Me.tblActivityPlan IsNot Nothing AndAlso Not Object.Equals(Me.tblActivityPlan.ActivityPlan, value) Then
                        Me.tblActivityPlan = Nothing
                    End If
                End If
                _activityPlan = value
                OnPropertyChanged("ActivityPlan")
            End If
        End Set
    End Property
    Private _activityPlan As System.Nullable(Of System.Guid)

    <DataMember()> _
    Public Property PupilID() As System.Nullable(Of System.Guid)
        Get
            Return _pupilID
        End Get
        Set(ByVal value As System.Nullable(Of System.Guid))
            If Not Object.Equals(_pupilID, value) Then
                ChangeTracker.RecordOriginalValue("PupilID", _pupilID)
                If Not IsDeserializing Then
                    ' Trace with tblPupil loaded for key A and PupilID set to B. A is recorded and
                    ' tblPupil is set to Nothing. FixuptblPupil takes this line out of that
                    ' pupil's tblOnlineTuitionLines and, since skipKeys is False, assigns an empty
                    ' PupilID. That re-enters this setter while _pupilID is still A and stores the
                    ' empty value. Control returns here and B is stored, so two PropertyChanged
                    ' events for PupilID are raised, the last one for B.
                    If Me.tblPupil IsNot Nothing AndAlso Not Object.Equals(Me.tblPupil.PupilID, value) Then
                        Me.tblPupil = Nothing
                    End If
                End If
                _pupilID = value
                OnPropertyChanged("PupilID")
            End If
        End Set
    End Property
    Private _pupilID As System.Nullable(Of System.Guid)

    <DataMember()> _
    Public Property SchoolClass() As String
        Get
            Return _schoolClass
        End Get
        Set(ByVal value As String)
            ' Object.Equals treats Nothing and "" as different, so switching between them counts
            ' as a change and is tracked.
            If Not Object.Equals(_schoolClass, value) Then
                ChangeTracker.RecordOriginalValue("SchoolClass", _schoolClass)
                _schoolClass = value
                OnPropertyChanged("SchoolClass")
            End If
        End Set
    End Property
    Private _schoolClass As String

    <DataMember()> _
    Public Property ContactID() As System.Nullable(Of System.Guid)
        Get
            Return _contactID
        End Get
        Set(ByVal value As System.Nullable(Of System.Guid))
            If Not Object.Equals(_contactID, value) Then
                ChangeTracker.RecordOriginalValue("ContactID", _contactID)
                ' When tblContact is Nothing, the key simply changes and nothing is detached; only
                ' a loaded contact with a different ContactID is cleared.
                If Not IsDeserializing Then
                    If Me.tblContact IsNot Nothing AndAlso Not Object.Equals(Me.tblContact.ContactID, value) Then
                        Me.tblContact = Nothing
                    End If
                End If
                _contactID = value
                OnPropertyChanged("ContactID")
            End If
        End Set
    End Property
    Private _contactID As System.Nullable(Of System.Guid)

    <DataMember()> _
    Public Property Activity() As System.Nullable(Of System.Guid)
        Get
            Return _activity
        End Get
        Set(ByVal value As System.Nullable(Of System.Guid))
            If Not Object.Equals(_activity, value) Then
                ChangeTracker.RecordOriginalValue("Activity", _activity)
                If Not IsDeserializing Then
                    ' The foreign key and the related entity's key share the name Activity, so the
                    ' comparison reads tblActivity.Activity.
                    If Me.tblActivity IsNot Nothing AndAlso Not Object.Equals(Me.tblActivity.Activity, value) Then
                        Me.tblActivity = Nothing
                    End If
                End If
                _activity = value
                OnPropertyChanged("Activity")
            End If
        End Set
    End Property
    Private _activity As System.Nullable(Of System.Guid)

    <DataMember()> _
    Public Property ActivityRate() As System.Nullable(Of System.Guid)
        Get
            Return _activityRate
        End Get
        Set(ByVal value As System.Nullable(Of System.Guid))
            If Not Object.Equals(_activityRate, value) Then
                ChangeTracker.RecordOriginalValue("ActivityRate", _activityRate)
                ' Skipped while deserializing, so key and reference values read from the stream
                ' are stored as they come without detaching each other.
                If Not IsDeserializing Then
                    If Me.tblActivityRate IsNot Nothing AndAlso Not Object.Equals(Me.tblActivityRate.ActivityRate, value) Then
                        Me.tblActivityRate = Nothing
                    End If
                End If
                _activityRate = value
                OnPropertyChanged("ActivityRate")
            End If
        End Set
    End Property
    Private _activityRate As System.Nullable(Of System.Guid)

    <DataMember()> _
    Public Property TeacherID() As System.Nullable(Of System.Guid)
        Get
            Return _teacherID
        End Get
        Set(ByVal value As System.Nullable(Of System.Guid))
            If Not Object.Equals(_teacherID, value) Then
                ChangeTracker.RecordOriginalValue("TeacherID", _teacherID)
                If Not IsDeserializing Then
                    ' Setting tblTeacher to Nothing runs FixuptblTeacher, which removes this line
                    ' from the old teacher's tblOnlineTuitionLines before the new key is stored.
                    If Me.tblTeacher IsNot Nothing AndAlso Not Object.Equals(Me.tblTeacher.TeacherID, value) Then
                        Me.tblTeacher = Nothing
                    End If
                End If
                _teacherID = value
                OnPropertyChanged("TeacherID")
            End If
        End Set
    End Property
    Private _teacherID As System.Nullable(Of System.Guid)

    <DataMember()> _
    Public Property StartDate() As System.DateTime
        Get
            Return _startDate
        End Get
        Set(ByVal value As System.DateTime)
            ' DateTime equality compares ticks and ignores Kind, so a value differing only in Kind
            ' counts as unchanged and is not stored.
            If _startDate <> value Then
                ChangeTracker.RecordOriginalValue("StartDate", _startDate)
                _startDate = value
                OnPropertyChanged("StartDate")
            End If
        End Set
    End Property
    Private _startDate As System.DateTime

    <DataMember()> _
    Public Property Notes() As String
        Get
            Return _notes
        End Get
        Set(ByVal value As String)
            If Not Object.Equals(_notes, value) Then
                ChangeTracker.RecordOriginalValue("Notes", _notes)
                _notes = value
                OnPropertyChanged("Notes")
            End If
        End Set
    End Property
    Private _notes As String

    <DataMember()> _
    Public Property ResourceHireRequired() As Boolean
        Get
            Return _resourceHireRequired
        End Get
        Set(ByVal value As Boolean)
            If _resourceHireRequired <> value Then
                ChangeTracker.RecordOriginalValue("ResourceHireRequired", _resourceHireRequired)
                _resourceHireRequired = value
                OnPropertyChanged("ResourceHireRequired")
            End If
        End Set
    End Property
    Private _resourceHireRequired As Boolean

    <DataMember()> _
    Public Property ResourceGroup() As System.Nullable(Of System.Guid)
        Get
            Return _resourceGroup
        End Get
        Set(ByVal value As System.Nullable(Of System.Guid))
            If Not Object.Equals(_resourceGroup, value) Then
                ChangeTracker.RecordOriginalValue("ResourceGroup", _resourceGroup)
                If Not IsDeserializing Then
                    ' Same detaching rule as the other nullable keys, against
                    ' tblResourceGroup.ResourceGroup.
                    If Me.tblResourceGroup IsNot Nothing AndAlso Not Object.Equals(Me.tblResourceGroup.ResourceGroup, value) Then
                        Me.tblResourceGroup = Nothing
                    End If
                End If
                _resourceGroup = value
                OnPropertyChanged("ResourceGroup")
            End If
        End Set
    End Property
    Private _resourceGroup As System.Nullable(Of System.Guid)

    <DataMember()> _
    Public Property TransLineNo() As Integer
        Get
            Return _transLineNo
        End Get
        Set(ByVal value As Integer)
            If _transLineNo <> value Then
                ChangeTracker.RecordOriginalValue("TransLineNo", _transLineNo)
                _transLineNo = value
                OnPropertyChanged("TransLineNo")
            End If
        End Set
    End Property
    Private _transLineNo As Integer

    <DataMember()> _
    Public Property Cost() As Decimal
        Get
            Return _cost
        End Get
        Set(ByVal value As Decimal)
            ' Decimal equality ignores scale, so assigning 5.00 over 5.0 counts as unchanged and
            ' the stored value keeps its original scale.
            If _cost <> value Then
                ChangeTracker.RecordOriginalValue("Cost", _cost)
                _cost = value
                OnPropertyChanged("Cost")
            End If
        End Set
    End Property
    Private _cost As Decimal

    <DataMember()> _
    Public Property RemissionAmt() As Decimal
        Get
            Return _remissionAmt
        End Get
        Set(ByVal value As Decimal)
            ' Any Decimal is accepted here, negative or larger than Cost; the setter only tests
            ' whether the value changed.
            If _remissionAmt <> value Then
                ChangeTracker.RecordOriginalValue("RemissionAmt", _remissionAmt)
                _remissionAmt = value
                OnPropertyChanged("RemissionAmt")
            End If
        End Set
    End Property
    Private _remissionAmt As Decimal

    <DataMember()> _
    Public Property Prospectus() As System.Nullable(Of System.Guid)
        Get
            Return _prospectus
        End Get
        Set(ByVal value As System.Nullable(Of System.Guid))
            If Not Object.Equals(_prospectus, value) Then
                ChangeTracker.RecordOriginalValue("Prospectus", _prospectus)
                If Not IsDeserializing Then
                    ' The key is compared with the related entity's Prospectus property, reached
                    ' through the navigation property tblProspectu.
                    If Me.tblProspectu IsNot Nothing AndAlso Not Object.Equals(Me.tblProspectu.Prospectus, value) Then
                        Me.tblProspectu = Nothing
                    End If
                End If
                _prospectus = value
                OnPropertyChanged("Prospectus")
            End If
        End Set
    End Property
    Private _prospectus As System.Nullable(Of System.Guid)

    <DataMember()> _
    Public Property Adult() As Boolean
        Get
            Return _adult
        End Get
        Set(ByVal value As Boolean)
            If _adult <> value Then
                ChangeTracker.RecordOriginalValue("Adult", _adult)
                _adult = value
                OnPropertyChanged("Adult")
            End If
        End Set
    End Property
    Private _adult As Boolean

    <DataMember()> _
    Public Property Funding() As System.Nullable(Of System.Guid)
        Get
            Return _funding
        End Get
        Set(ByVal value As System.Nullable(Of System.Guid))
            If Not Object.Equals(_funding, value) Then
                ChangeTracker.RecordOriginalValue("Funding", _funding)
                If Not IsDeserializing Then
                    ' A loaded funding record with a different key is detached first; its fixup
                    ' then clears and this setter re-stores Funding, as traced for PupilID.
                    If Me.tblFunding IsNot Nothing AndAlso Not Object.Equals(Me.tblFunding.Funding, value) Then
                        Me.tblFunding = Nothing
                    End If
                End If
                _funding = value
                OnPropertyChanged("Funding")
            End If
        End Set
    End Property
    Private _funding As System.Nullable(Of System.Guid)

    <DataMember()> _
    Public Property EthnicGroup() As System.Nullable(Of System.Guid)
        Get
            Return _ethnicGroup
        End Get
        Set(ByVal value As System.Nullable(Of System.Guid))
            If Not Object.Equals(_ethnicGroup, value) Then
                ChangeTracker.RecordOriginalValue("EthnicGroup", _ethnicGroup)
                If Not IsDeserializing Then
                    ' Same rule as the other nullable keys, against tblEthnicGroup.EthnicGroup.
                    If Me.tblEthnicGroup IsNot Nothing AndAlso Not Object.Equals(Me.tblEthnicGroup.EthnicGroup, value) Then
                        Me.tblEthnicGroup = Nothing
                    End If
                End If
                _ethnicGroup = value
                OnPropertyChanged("EthnicGroup")
            End If
        End Set
    End Property
    Private _ethnicGroup As System.Nullable(Of System.Guid)

    <DataMember()> _
    Public Property EmergencyContactNo() As String
        Get
            Return _emergencyContactNo
        End Get
        Set(ByVal value As String)
            If Not Object.Equals(_emergencyContactNo, value) Then
                ChangeTracker.RecordOriginalValue("EmergencyContactNo", _emergencyContactNo)
                _emergencyContactNo = value
                OnPropertyChanged("EmergencyContactNo")
            End If
        End Set
    End Property
    Private _emergencyContactNo As String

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
    Public Property DOB() As System.Nullable(Of System.DateTime)
        Get
            Return _dOB
        End Get
        Set(ByVal value As System.Nullable(Of System.DateTime))
            ' Object.Equals on the boxed values: an empty DOB and a set one differ, while two
            ' equal dates compare equal and nothing is recorded.
            If Not Object.Equals(_dOB, value) Then
                ChangeTracker.RecordOriginalValue("DOB", _dOB)
                _dOB = value
                OnPropertyChanged("DOB")
            End If
        End Set
    End Property
    Private _dOB As System.Nullable(Of System.DateTime)

    <DataMember()> _
    Public Property ParentTitle() As String
        Get
            Return _parentTitle
        End Get
        Set(ByVal value As String)
            If Not Object.Equals(_parentTitle, value) Then
                ChangeTracker.RecordOriginalValue("ParentTitle", _parentTitle)
                _parentTitle = value
                OnPropertyChanged("ParentTitle")
            End If
        End Set
    End Property
    Private _parentTitle As String

    <DataMember()> _
    Public Property ParentFirstName() As String
        Get
            Return _parentFirstName
        End Get
        Set(ByVal value As String)
            If Not Object.Equals(_parentFirstName, value) Then
                ChangeTracker.RecordOriginalValue("ParentFirstName", _parentFirstName)
                _parentFirstName = value
                OnPropertyChanged("ParentFirstName")
            End If
        End Set
    End Property
    Private _parentFirstName As String

    <DataMember()> _
    Public Property ParentLastName() As String
        Get
            Return _parentLastName
        End Get
        Set(ByVal value As String)
            If Not Object.Equals(_parentLastName, value) Then
                ChangeTracker.RecordOriginalValue("ParentLastName", _parentLastName)
                _parentLastName = value
                OnPropertyChanged("ParentLastName")
            End If
        End Set
    End Property
    Private _parentLastName As String

    <DataMember()> _
    Public Property ParentEmail() As String
        Get
            Return _parentEmail
        End Get
        Set(ByVal value As String)
            If Not Object.Equals(_parentEmail, value) Then
                ChangeTracker.RecordOriginalValue("ParentEmail", _parentEmail)
                _parentEmail = value
                OnPropertyChanged("ParentEmail")
            End If
        End Set
    End Property
    Private _parentEmail As String

    <DataMember()> _
    Public Property ParentLandLine1() As String
        Get
            Return _parentLandLine1
        End Get
        Set(ByVal value As String)
            If Not Object.Equals(_parentLandLine1, value) Then
                ChangeTracker.RecordOriginalValue("ParentLandLine1", _parentLandLine1)
                _parentLandLine1 = value
                OnPropertyChanged("ParentLandLine1")
            End If
        End Set
    End Property
    Private _parentLandLine1 As String

    <DataMember()> _
    Public Property ParentMobile1() As String
        Get
            Return _parentMobile1
        End Get
        Set(ByVal value As String)
            If Not Object.Equals(_parentMobile1, value) Then
                ChangeTracker.RecordOriginalValue("ParentMobile1", _parentMobile1)
                _parentMobile1 = value
                OnPropertyChanged("ParentMobile1")
            End If
        End Set
    End Property
    Private _parentMobile1 As String

    <DataMember()> _
    Public Property PupilAddressLine1() As String
        Get
            Return _pupilAddressLine1
        End Get
        Set(ByVal value As String)
            If Not Object.Equals(_pupilAddressLine1, value) Then
                ChangeTracker.RecordOriginalValue("PupilAddressLine1", _pupilAddressLine1)
                _pupilAddressLine1 = value
                OnPropertyChanged("PupilAddressLine1")
            End If
        End Set
    End Property
    Private _pupilAddressLine1 As String

    <DataMember()> _
    Public Property PupilAddressLine2() As String
        Get
            Return _pupilAddressLine2
        End Get
        Set(ByVal value As String)
            If Not Object.Equals(_pupilAddressLine2, value) Then
                ChangeTracker.RecordOriginalValue("PupilAddressLine2", _pupilAddressLine2)
                _pupilAddressLine2 = value
                OnPropertyChanged("PupilAddressLine2")
            End If
        End Set
    End Property
    Private _pupilAddressLine2 As String

    <DataMember()> _
    Public Property PupilTown() As String
        Get
            Return _pupilTown
        End Get
        Set(ByVal value As String)
            If Not Object.Equals(_pupilTown, value) Then
                ChangeTracker.RecordOriginalValue("PupilTown", _pupilTown)
                _pupilTown = value
                OnPropertyChanged("PupilTown")
            End If
        End Set
    End Property
    Private _pupilTown As String

    <DataMember()> _
    Public Property PupilCounty() As String
        Get
            Return _pupilCounty
        End Get
        Set(ByVal value As String)
            If Not Object.Equals(_pupilCounty, value) Then
                ChangeTracker.RecordOriginalValue("PupilCounty", _pupilCounty)
                _pupilCounty = value
                OnPropertyChanged("PupilCounty")
            End If
        End Set
    End Property
    Private _pupilCounty As String

    <DataMember()> _
    Public Property PupilPostCode() As String
        Get
            Return _pupilPostCode
        End Get
        Set(ByVal value As String)
            If Not Object.Equals(_pupilPostCode, value) Then
                ChangeTracker.RecordOriginalValue("PupilPostCode", _pupilPostCode)
                _pupilPostCode = value
                OnPropertyChanged("PupilPostCode")
            End If
        End Set
    End Property
    Private _pupilPostCode As String

    #End Region

    #Region "Navigation Properties"

    <DataMember()> _
    Public Property tblActivity() As tblActivity
        Get
            Return _tblActivity
        End Get
        Set(ByVal value As tblActivity)
            ' Reference equality is used, so assigning a different object with the same key still
            ' counts as a change and runs the fixup.
            If Not ReferenceEquals(_tblActivity, value) Then
                Dim previousValue As tblActivity = _tblActivity
                ' The field is stored before FixuptblActivity runs because the fixup reads the new
                ' value back through the property and receives only the old one as its argument.
                _tblActivity = value
                FixuptblActivity(previousValue)
                ' OnNavigationPropertyChanged raises PropertyChanged without touching the state;
                ' any state change comes from the foreign key setter that the fixup calls.
                OnNavigationPropertyChanged("tblActivity")
            End If
        End Set
    End Property
    Private _tblActivity As tblActivity

    <DataMember()> _
    Public Property tblActivityPlan() As tblActivityPlan
        Get
            Return _tblActivityPlan
        End Get
        Set(ByVal value As tblActivityPlan)
            If Not ReferenceEquals(_tblActivityPlan, value) Then
                Dim previousValue As tblActivityPlan = _tblActivityPlan
                _tblActivityPlan = value
                ' The fixup both moves this line between the plans' collections and copies the new
                ' plan's key into ActivityPlan.
                FixuptblActivityPlan(previousValue)
                OnNavigationPropertyChanged("tblActivityPlan")
            End If
        End Set
    End Property
    Private _tblActivityPlan As tblActivityPlan

    <DataMember()> _
    Public Property tblEthnicGroup() As tblEthnicGroup
        Get
            Return _tblEthnicGroup
        End Get
        Set(ByVal value As tblEthnicGroup)
            If Not ReferenceEquals(_tblEthnicGroup, value) Then
                Dim previousValue As tblEthnicGroup = _tblEthnicGroup
                _tblEthnicGroup = value
                FixuptblEthnicGroup(previousValue)
                OnNavigationPropertyChanged("tblEthnicGroup")
            End If
        End Set
    End Property
    Private _tblEthnicGroup As tblEthnicGroup

    <DataMember()> _
    Public Property tblFunding() As tblFunding
        Get
            Return _tblFunding
        End Get
        Set(ByVal value As tblFunding)
            If Not ReferenceEquals(_tblFunding, value) Then
                Dim previousValue As tblFunding = _tblFunding
                _tblFunding = value
                FixuptblFunding(previousValue)
                OnNavigationPropertyChanged("tblFunding")
            End If
        End Set
    End Property
    Private _tblFunding As tblFunding

    <DataMember()> _
    Public Property tblOnlineTuition() As tblOnlineTuition
        Get
            Return _tblOnlineTuition
        End Get
        Set(ByVal value As tblOnlineTuition)
            If Not ReferenceEquals(_tblOnlineTuition, value) Then
                Dim previousValue As tblOnlineTuition = _tblOnlineTuition
                _tblOnlineTuition = value
                FixuptblOnlineTuition(previousValue)
                ' Raised after the fixup, so listeners already see OnlineTuitionID copied from the
                ' new parent.
                OnNavigationPropertyChanged("tblOnlineTuition")
            End If
        End Set
    End Property
    Private _tblOnlineTuition As tblOnlineTuition

    <DataMember()> _
    Public Property tblProspectu() As tblProspectu
        Get
            Return _tblProspectu
        End Get
        Set(ByVal value As tblProspectu)
            If Not ReferenceEquals(_tblProspectu, value) Then
                Dim previousValue As tblProspectu = _tblProspectu
                _tblProspectu = value
                FixuptblProspectu(previousValue)
                OnNavigationPropertyChanged("tblProspectu")
            End If
        End Set
    End Property
    Private _tblProspectu As tblProspectu

    <DataMember()> _
    Public Property tblResourceGroup() As tblResourceGroup
        Get
            Return _tblResourceGroup
        End Get
        Set(ByVal value As tblResourceGroup)
            If Not ReferenceEquals(_tblResourceGroup, value) Then
                Dim previousValue As tblResourceGroup = _tblResourceGroup
                _tblResourceGroup = value
                FixuptblResourceGroup(previousValue)
                OnNavigationPropertyChanged("tblResourceGroup")
            End If
        End Set
    End Property
    Private _tblResourceGroup As tblResourceGroup

    <DataMember()> _
    Public Property tblPupilTuitions() As TrackableCollection(Of tblPupilTuition)
        Get
            ' Created on first read with the fixup handler attached, so reading the property is
            ' enough for later Add and Remove calls to keep the children's back-references in
            ' step.
            If _tblPupilTuitions Is Nothing Then
                _tblPupilTuitions = New TrackableCollection(Of tblPupilTuition)()
                AddHandler _tblPupilTuitions.CollectionChanged, AddressOf FixuptblPupilTuitions
            End If
            Return _tblPupilTuitions
        End Get
        Set(ByVal value As TrackableCollection(Of tblPupilTuition))
            If Not ReferenceEquals(_tblPupilTuitions, value) Then
                ' The whole collection can only be swapped while tracking is off.
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                ' The handler is moved from the old collection to the new one, so only the
                ' collection held here drives FixuptblPupilTuitions. Items already inside the new
                ' collection get no back-reference, because assigning the collection raises no
                ' CollectionChanged for them.
                If _tblPupilTuitions IsNot Nothing Then
                    RemoveHandler _tblPupilTuitions.CollectionChanged, AddressOf FixuptblPupilTuitions
                End If
                _tblPupilTuitions = value
                If _tblPupilTuitions IsNot Nothing Then
                    AddHandler _tblPupilTuitions.CollectionChanged, AddressOf FixuptblPupilTuitions
                End If
                ' Nothing is accepted as a value; the getter then creates a new empty collection
                ' on its next read.
                OnNavigationPropertyChanged("tblPupilTuitions")
            End If
        End Set
    End Property
    Private _tblPupilTuitions As TrackableCollection(Of tblPupilTuition)

    <DataMember()> _
    Public Property tblActivityRate() As tblActivityRate
        Get
            Return _tblActivityRate
        End Get
        Set(ByVal value As tblActivityRate)
            If Not ReferenceEquals(_tblActivityRate, value) Then
                Dim previousValue As tblActivityRate = _tblActivityRate
                _tblActivityRate = value
                FixuptblActivityRate(previousValue)
                OnNavigationPropertyChanged("tblActivityRate")
            End If
        End Set
    End Property
    Private _tblActivityRate As tblActivityRate

    <DataMember()> _
    Public Property tblContact() As tblContact
        Get
            Return _tblContact
        End Get
        Set(ByVal value As tblContact)
            If Not ReferenceEquals(_tblContact, value) Then
                Dim previousValue As tblContact = _tblContact
                _tblContact = value
                FixuptblContact(previousValue)
                OnNavigationPropertyChanged("tblContact")
            End If
        End Set
    End Property
    Private _tblContact As tblContact

    <DataMember()> _
    Public Property tblTeacher() As tblTeacher
        Get
            Return _tblTeacher
        End Get
        Set(ByVal value As tblTeacher)
            If Not ReferenceEquals(_tblTeacher, value) Then
                Dim previousValue As tblTeacher = _tblTeacher
                _tblTeacher = value
                FixuptblTeacher(previousValue)
                OnNavigationPropertyChanged("tblTeacher")
            End If
        End Set
    End Property
    Private _tblTeacher As tblTeacher

    <DataMember()> _
    Public Property tblPupil() As tblPupil
        Get
            Return _tblPupil
        End Get
        Set(ByVal value As tblPupil)
            If Not ReferenceEquals(_tblPupil, value) Then
                Dim previousValue As tblPupil = _tblPupil
                _tblPupil = value
                FixuptblPupil(previousValue)
                OnNavigationPropertyChanged("tblPupil")
            End If
        End Set
    End Property
    Private _tblPupil As tblPupil

    #End Region

    #Region "ChangeTracking"

    ''' <summary>
    ''' A scalar change on an entity that is neither Added nor Deleted sets Modified, whether or not
    ''' tracking is enabled. A new entity stays Added however often it is edited.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanged(ByVal propertyName As [String])
        If (ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted) Then
            ChangeTracker.State = ObjectState.Modified
        End If
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Navigation changes only notify; the paired foreign key setter, called by the fixup, is what
    ''' moves the state.
    ''' </summary>
    Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As [String])
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub
    ''' <summary>
    ''' Private event implementing INotifyPropertyChanged, so listeners subscribe through the
    ''' interface rather than through this class.
    ''' </summary>
    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    <DataMember()> _
    Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
        Get
            ' Created on first use and subscribed to ObjectStateChanging, which is how a move to
            ' Deleted reaches HandleObjectStateChanging.
            If _changeTracker Is Nothing Then
                _changeTracker = New ObjectChangeTracker()
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            Return _changeTracker
        End Get
        Set(ByVal value As ObjectChangeTracker)
            ' Unsubscribes from the old tracker before subscribing to the new one, so a replaced
            ' tracker no longer clears this entity's links and the handler is not attached twice.
            ' Assigning Nothing leaves no tracker until the getter's next read creates one.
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
    ''' NonSerialized keeps the tracker field out of formatter-based serialization; the DataMember
    ''' on the ChangeTracker property still includes it for DataContractSerializer.
    ''' </summary>
    <NonSerialized()> _
    Private _changeTracker As ObjectChangeTracker

    ''' <summary>
    ''' Acts on the new state reported by the event. Only a move to Deleted detaches the related
    ''' entities, so the line leaves its parents' collections and its nullable keys are emptied.
    ''' </summary>
    Private Sub HandleObjectStateChanging(ByVal sender As Object, ByVal e As ObjectStateChangingEventArgs)
        If e.NewState = ObjectState.Deleted Then
            ClearNavigationProperties()
        End If
    End Sub

    ''' <summary>
    ''' Readable by subclasses but set only by the two serialization callbacks below. While it is
    ''' True, the foreign key setters and every Fixup method leave related objects alone.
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

    <OnDeserializing()> _
    Public Sub OnDeserializingMethod(ByVal context As StreamingContext)
        ' Runs before any member is read from the stream, so fixup stays off while references and
        ' keys arrive.
        IsDeserializing = True
    End Sub

    <OnDeserialized()> _
    Public Sub OnDeserializedMethod(ByVal context As StreamingContext)
        ' After all members are read, fixup is turned back on and tracking is enabled, so any
        ' object produced by deserialization, a Clone result included, starts with tracking on.
        IsDeserializing = False
        ChangeTracker.ChangeTrackingEnabled = True
    End Sub

    ''' <summary>
    ''' Overridable so subclasses can clear more links. Each assignment runs the matching fixup, so
    ''' this line leaves every parent's tblOnlineTuitionLines and each nullable key is set empty.
    ''' OnlineTuitionID keeps its value because FixuptblOnlineTuition does not reset it.
    ''' </summary>
    Protected Overridable Sub ClearNavigationProperties()
        Me.tblActivity = Nothing
        Me.tblActivityPlan = Nothing
        Me.tblEthnicGroup = Nothing
        Me.tblFunding = Nothing
        Me.tblOnlineTuition = Nothing
        Me.tblProspectu = Nothing
        Me.tblResourceGroup = Nothing
        ' The child collection is emptied rather than replaced, so the fixup handler stays
        ' attached; FixuptblPupilTuitions acts only on items that the raised event lists in
        ' OldItems.
        Me.tblPupilTuitions.Clear()
        Me.tblActivityRate = Nothing
        Me.tblContact = Nothing
        Me.tblTeacher = Nothing
        Me.tblPupil = Nothing
    End Sub

    #End Region

    #Region "Association Fixup"

    ''' <summary>
    ''' skipKeys lets a caller detach the reference without emptying Activity; the property setter
    ''' and ClearNavigationProperties both call it with the default False.
    ''' </summary>
    Private Sub FixuptblActivity(ByVal previousValue As tblActivity, Optional ByVal skipKeys As Boolean = False)
        ' Returns at once during deserialization, leaving both the collections and the key exactly
        ' as read.
        If IsDeserializing Then
            Return
        End If

        ' The old activity loses this line only if its collection still holds it, so a line
        ' already taken out from the other side is not removed twice.
        If previousValue IsNot Nothing AndAlso previousValue.tblOnlineTuitionLines.Contains(Me) Then
            previousValue.tblOnlineTuitionLines.Remove(Me)
        End If

        If tblActivity IsNot Nothing Then
            ' The Contains test keeps the line from being listed twice when the link is set again
            ' or from the other side.
            If Not tblActivity.tblOnlineTuitionLines.Contains(Me) Then
                tblActivity.tblOnlineTuitionLines.Add(Me)
            End If
            ' Goes through the Activity setter, whose navigation check now finds equal keys and
            ' leaves tblActivity attached.
            Activity = tblActivity.Activity
        ElseIf Not skipKeys Then
            ' Clearing the reference empties the key unless skipKeys is True.
            Activity = New Nullable(Of Guid)()
        End If

        ' Example with tracking on: changing tblActivity from A to B records A under
        ' "tblActivity". Changing it back from B to A finds A stored and equal to the current
        ' value, so the entry is removed and the link no longer reads as changed.
        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblActivity") AndAlso ChangeTracker.OriginalValues("tblActivity") Is tblActivity Then
                ChangeTracker.OriginalValues.Remove("tblActivity")
            Else
                ChangeTracker.RecordOriginalValue("tblActivity", previousValue)
            End If
            ' A newly attached activity that is not yet tracked gets StartTracking, so it is
            ' tracked together with this line.
            If tblActivity IsNot Nothing AndAlso Not tblActivity.ChangeTracker.ChangeTrackingEnabled Then
                tblActivity.StartTracking()
            End If
        End If
    End Sub

    Private Sub FixuptblActivityPlan(ByVal previousValue As tblActivityPlan, Optional ByVal skipKeys As Boolean = False)
        If IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblOnlineTuitionLines.Contains(Me) Then
            previousValue.tblOnlineTuitionLines.Remove(Me)
        End If

        If tblActivityPlan IsNot Nothing Then
            If Not tblActivityPlan.tblOnlineTuitionLines.Contains(Me) Then
                tblActivityPlan.tblOnlineTuitionLines.Add(Me)
            End If
            ' Example: attaching a plan whose ActivityPlan is P sets this line's ActivityPlan to
            ' P; the setter finds tblActivityPlan already keyed P and keeps it.
            ActivityPlan = tblActivityPlan.ActivityPlan
        ElseIf Not skipKeys Then
            ActivityPlan = New Nullable(Of Guid)()
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            ' Is compares references, so only the exact object recorded earlier cancels the entry.
            If ChangeTracker.OriginalValues.ContainsKey("tblActivityPlan") AndAlso ChangeTracker.OriginalValues("tblActivityPlan") Is tblActivityPlan Then
                ChangeTracker.OriginalValues.Remove("tblActivityPlan")
            Else
                ChangeTracker.RecordOriginalValue("tblActivityPlan", previousValue)
            End If
            If tblActivityPlan IsNot Nothing AndAlso Not tblActivityPlan.ChangeTracker.ChangeTrackingEnabled Then
                tblActivityPlan.StartTracking()
            End If
        End If
    End Sub

    Private Sub FixuptblEthnicGroup(ByVal previousValue As tblEthnicGroup, Optional ByVal skipKeys As Boolean = False)
        If IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblOnlineTuitionLines.Contains(Me) Then
            previousValue.tblOnlineTuitionLines.Remove(Me)
        End If

        If tblEthnicGroup IsNot Nothing Then
            If Not tblEthnicGroup.tblOnlineTuitionLines.Contains(Me) Then
                tblEthnicGroup.tblOnlineTuitionLines.Add(Me)
            End If
            EthnicGroup = tblEthnicGroup.EthnicGroup
        ElseIf Not skipKeys Then
            ' Emptying EthnicGroup raises PropertyChanged for that key and can mark the entity
            ' Modified even though only the reference was cleared.
            EthnicGroup = New Nullable(Of Guid)()
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblEthnicGroup") AndAlso ChangeTracker.OriginalValues("tblEthnicGroup") Is tblEthnicGroup Then
                ChangeTracker.OriginalValues.Remove("tblEthnicGroup")
            Else
                ChangeTracker.RecordOriginalValue("tblEthnicGroup", previousValue)
            End If
            If tblEthnicGroup IsNot Nothing AndAlso Not tblEthnicGroup.ChangeTracker.ChangeTrackingEnabled Then
                tblEthnicGroup.StartTracking()
            End If
        End If
    End Sub

    Private Sub FixuptblFunding(ByVal previousValue As tblFunding, Optional ByVal skipKeys As Boolean = False)
        If IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblOnlineTuitionLines.Contains(Me) Then
            previousValue.tblOnlineTuitionLines.Remove(Me)
        End If

        If tblFunding IsNot Nothing Then
            If Not tblFunding.tblOnlineTuitionLines.Contains(Me) Then
                tblFunding.tblOnlineTuitionLines.Add(Me)
            End If
            ' The copied key comes from the funding entity's own Funding property.
            Funding = tblFunding.Funding
        ElseIf Not skipKeys Then
            Funding = New Nullable(Of Guid)()
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblFunding") AndAlso ChangeTracker.OriginalValues("tblFunding") Is tblFunding Then
                ChangeTracker.OriginalValues.Remove("tblFunding")
            Else
                ChangeTracker.RecordOriginalValue("tblFunding", previousValue)
            End If
            ' StartTracking is called only for the newly attached funding, never for
            ' previousValue.
            If tblFunding IsNot Nothing AndAlso Not tblFunding.ChangeTracker.ChangeTrackingEnabled Then
                tblFunding.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Unlike the other reference fixups it has no skipKeys parameter and never resets
    ''' OnlineTuitionID, a non-nullable Guid. Detaching the parent takes this line out of its
    ''' collection but leaves the last parent's key in place.
    ''' </summary>
    Private Sub FixuptblOnlineTuition(ByVal previousValue As tblOnlineTuition)
        If IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblOnlineTuitionLines.Contains(Me) Then
            previousValue.tblOnlineTuitionLines.Remove(Me)
        End If

        If tblOnlineTuition IsNot Nothing Then
            If Not tblOnlineTuition.tblOnlineTuitionLines.Contains(Me) Then
                tblOnlineTuition.tblOnlineTuitionLines.Add(Me)
            End If
            ' Its setter finds tblOnlineTuition keyed the same and leaves it attached.
            OnlineTuitionID = tblOnlineTuition.OnlineTuitionID
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            ' Original-value bookkeeping follows the same rule as the other links, under the entry
            ' "tblOnlineTuition".
            If ChangeTracker.OriginalValues.ContainsKey("tblOnlineTuition") AndAlso ChangeTracker.OriginalValues("tblOnlineTuition") Is tblOnlineTuition Then
                ChangeTracker.OriginalValues.Remove("tblOnlineTuition")
            Else
                ChangeTracker.RecordOriginalValue("tblOnlineTuition", previousValue)
            End If
            If tblOnlineTuition IsNot Nothing AndAlso Not tblOnlineTuition.ChangeTracker.ChangeTrackingEnabled Then
                tblOnlineTuition.StartTracking()
            End If
        End If
    End Sub

    Private Sub FixuptblProspectu(ByVal previousValue As tblProspectu, Optional ByVal skipKeys As Boolean = False)
        If IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblOnlineTuitionLines.Contains(Me) Then
            previousValue.tblOnlineTuitionLines.Remove(Me)
        End If

        If tblProspectu IsNot Nothing Then
            If Not tblProspectu.tblOnlineTuitionLines.Contains(Me) Then
                tblProspectu.tblOnlineTuitionLines.Add(Me)
            End If
            ' The key is read from the prospectus entity's Prospectus property.
            Prospectus = tblProspectu.Prospectus
        ElseIf Not skipKeys Then
            Prospectus = New Nullable(Of Guid)()
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblProspectu") AndAlso ChangeTracker.OriginalValues("tblProspectu") Is tblProspectu Then
                ChangeTracker.OriginalValues.Remove("tblProspectu")
            Else
                ChangeTracker.RecordOriginalValue("tblProspectu", previousValue)
            End If
            If tblProspectu IsNot Nothing AndAlso Not tblProspectu.ChangeTracker.ChangeTrackingEnabled Then
                tblProspectu.StartTracking()
            End If
        End If
    End Sub

    Private Sub FixuptblResourceGroup(ByVal previousValue As tblResourceGroup, Optional ByVal skipKeys As Boolean = False)
        If IsDeserializing Then
            Return
        End If

        ' Removal from the previous group comes first, so a line moved between two groups is never
        ' left in both collections.
        If previousValue IsNot Nothing AndAlso previousValue.tblOnlineTuitionLines.Contains(Me) Then
            previousValue.tblOnlineTuitionLines.Remove(Me)
        End If

        If tblResourceGroup IsNot Nothing Then
            If Not tblResourceGroup.tblOnlineTuitionLines.Contains(Me) Then
                tblResourceGroup.tblOnlineTuitionLines.Add(Me)
            End If
            ResourceGroup = tblResourceGroup.ResourceGroup
        ElseIf Not skipKeys Then
            ResourceGroup = New Nullable(Of Guid)()
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblResourceGroup") AndAlso ChangeTracker.OriginalValues("tblResourceGroup") Is tblResourceGroup Then
                ChangeTracker.OriginalValues.Remove("tblResourceGroup")
            Else
                ChangeTracker.RecordOriginalValue("tblResourceGroup", previousValue)
            End If
            If tblResourceGroup IsNot Nothing AndAlso Not tblResourceGroup.ChangeTracker.ChangeTrackingEnabled Then
                tblResourceGroup.StartTracking()
            End If
        End If
    End Sub

    Private Sub FixuptblActivityRate(ByVal previousValue As tblActivityRate, Optional ByVal skipKeys As Boolean = False)
        If IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblOnlineTuitionLines.Contains(Me) Then
            previousValue.tblOnlineTuitionLines.Remove(Me)
        End If

        If tblActivityRate IsNot Nothing Then
            If Not tblActivityRate.tblOnlineTuitionLines.Contains(Me) Then
                tblActivityRate.tblOnlineTuitionLines.Add(Me)
            End If
            ActivityRate = tblActivityRate.ActivityRate
        ElseIf Not skipKeys Then
            ActivityRate = New Nullable(Of Guid)()
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            ' An entry holding a different object with the same key is not removed; previousValue
            ' is passed to RecordOriginalValue instead.
            If ChangeTracker.OriginalValues.ContainsKey("tblActivityRate") AndAlso ChangeTracker.OriginalValues("tblActivityRate") Is tblActivityRate Then
                ChangeTracker.OriginalValues.Remove("tblActivityRate")
            Else
                ChangeTracker.RecordOriginalValue("tblActivityRate", previousValue)
            End If
            If tblActivityRate IsNot Nothing AndAlso Not tblActivityRate.ChangeTracker.ChangeTrackingEnabled Then
                tblActivityRate.StartTracking()
            End If
        End If
    End Sub

    Private Sub FixuptblContact(ByVal previousValue As tblContact, Optional ByVal skipKeys As Boolean = False)
        If IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblOnlineTuitionLines.Contains(Me) Then
            previousValue.tblOnlineTuitionLines.Remove(Me)
        End If

        If tblContact IsNot Nothing Then
            If Not tblContact.tblOnlineTuitionLines.Contains(Me) Then
                tblContact.tblOnlineTuitionLines.Add(Me)
            End If
            ' ContactID follows the attached contact, with its setter keeping tblContact because
            ' the keys now match.
            ContactID = tblContact.ContactID
        ElseIf Not skipKeys Then
            ContactID = New Nullable(Of Guid)()
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblContact") AndAlso ChangeTracker.OriginalValues("tblContact") Is tblContact Then
                ChangeTracker.OriginalValues.Remove("tblContact")
            Else
                ChangeTracker.RecordOriginalValue("tblContact", previousValue)
            End If
            ' A contact attached while untracked is started here, but only when this line itself
            ' is being tracked.
            If tblContact IsNot Nothing AndAlso Not tblContact.ChangeTracker.ChangeTrackingEnabled Then
                tblContact.StartTracking()
            End If
        End If
    End Sub

    Private Sub FixuptblTeacher(ByVal previousValue As tblTeacher, Optional ByVal skipKeys As Boolean = False)
        If IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblOnlineTuitionLines.Contains(Me) Then
            previousValue.tblOnlineTuitionLines.Remove(Me)
        End If

        If tblTeacher IsNot Nothing Then
            If Not tblTeacher.tblOnlineTuitionLines.Contains(Me) Then
                tblTeacher.tblOnlineTuitionLines.Add(Me)
            End If
            ' TeacherID is copied from the teacher, so a key set earlier by hand is overwritten
            ' once a teacher is attached.
            TeacherID = tblTeacher.TeacherID
        ElseIf Not skipKeys Then
            TeacherID = New Nullable(Of Guid)()
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblTeacher") AndAlso ChangeTracker.OriginalValues("tblTeacher") Is tblTeacher Then
                ChangeTracker.OriginalValues.Remove("tblTeacher")
            Else
                ChangeTracker.RecordOriginalValue("tblTeacher", previousValue)
            End If
            If tblTeacher IsNot Nothing AndAlso Not tblTeacher.ChangeTracker.ChangeTrackingEnabled Then
                tblTeacher.StartTracking()
            End If
        End If
    End Sub

    Private Sub FixuptblPupil(ByVal previousValue As tblPupil, Optional ByVal skipKeys As Boolean = False)
        If IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblOnlineTuitionLines.Contains(Me) Then
            previousValue.tblOnlineTuitionLines.Remove(Me)
        End If

        If tblPupil IsNot Nothing Then
            If Not tblPupil.tblOnlineTuitionLines.Contains(Me) Then
                tblPupil.tblOnlineTuitionLines.Add(Me)
            End If
            ' PupilID follows the attached pupil; with no pupil and skipKeys False it is emptied
            ' just below.
            PupilID = tblPupil.PupilID
        ElseIf Not skipKeys Then
            PupilID = New Nullable(Of Guid)()
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblPupil") AndAlso ChangeTracker.OriginalValues("tblPupil") Is tblPupil Then
                ChangeTracker.OriginalValues.Remove("tblPupil")
            Else
                ChangeTracker.RecordOriginalValue("tblPupil", previousValue)
            End If
            ' The pupil entity is started only if its own tracker reports tracking off.
            If tblPupil IsNot Nothing AndAlso Not tblPupil.ChangeTracker.ChangeTrackingEnabled Then
                tblPupil.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Handler for the child collection's CollectionChanged event. It keeps each child's
    ''' tblOnlineTuitionLine pointing at this line and reports additions and removals to the
    ''' tracker, and does nothing while deserializing.
    ''' </summary>
    Private Sub FixuptblPupilTuitions(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        ' NewItems and OldItems are both checked, so a replace event attaches the new child and
        ' detaches the old one in the same call.
        If e.NewItems IsNot Nothing Then
            For Each item As tblPupilTuition In e.NewItems
                ' Assigning the child's back-reference is what gives it this line as parent.
                item.tblOnlineTuitionLine = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    ' An untracked child is started before the addition is recorded, so a tracked
                    ' line never records an untracked child.
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If

                    ChangeTracker.RecordAdditionToCollectionProperties("tblPupilTuitions", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblPupilTuition In e.OldItems
                ' Only a child still pointing here is cleared, so a child already given another
                ' line keeps its new parent.
                If ReferenceEquals(item.tblOnlineTuitionLine, Me) Then
                    item.tblOnlineTuitionLine = Nothing
                End If

                ' The removal is recorded even when the back-reference already pointed elsewhere.
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblPupilTuitions", item)
                End If
            Next
        End If
    End Sub

    #End Region

    #Region "Copy methods"

    ''' <summary>
    ''' Deep copy by a DataContractSerializer round trip through memory. With IsReference on, every
    ''' related entity reachable through the data members, the child collection included, is copied
    ''' with this line, and shared references stay shared within the copy. The copy comes back
    ''' through OnDeserializedMethod, so its tracking is enabled.
    ''' </summary>
    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
        Dim serializer As New System.Runtime.Serialization.DataContractSerializer(GetType(tblOnlineTuitionLine))
        Using ms As New System.IO.MemoryStream()
            serializer.WriteObject(ms, Me)
            ' Rewinds the stream so ReadObject starts from the first written byte.
            ms.Position = 0
            Return DirectCast(serializer.ReadObject(ms), tblOnlineTuitionLine)
        End Using
    End Function

    ''' <summary>
    ''' Returns the same fixed label for every instance of this entity type.
    ''' </summary>
    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        Return "Online Tuition Line"
    End Function

    ''' <summary>
    ''' Builds a new list on each call, so callers may change it. It names 35 scalar properties:
    ''' every primitive property except the key OnlineTuitionLineID, and no navigation property.
    ''' </summary>
    Public Function GetDataboundProperties() As System.Collections.Generic.List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        Dim properties As New System.Collections.Generic.List(Of String)
        properties.Add("OnlineTuitionID")
        properties.Add("ActivityPlan")
        properties.Add("PupilID")
        properties.Add("SchoolClass")
        properties.Add("ContactID")
        properties.Add("Activity")
        properties.Add("ActivityRate")
        properties.Add("TeacherID")
        properties.Add("StartDate")
        properties.Add("Notes")
        properties.Add("ResourceHireRequired")
        properties.Add("ResourceGroup")
        properties.Add("TransLineNo")
        properties.Add("Cost")
        properties.Add("RemissionAmt")
        properties.Add("Prospectus")
        properties.Add("Adult")
        properties.Add("Funding")
        properties.Add("EthnicGroup")
        properties.Add("EmergencyContactNo")
        properties.Add("Gender")
        properties.Add("FirstName")
        properties.Add("LastName")
        properties.Add("DOB")
        properties.Add("ParentTitle")
        properties.Add("ParentFirstName")
        properties.Add("ParentLastName")
        properties.Add("ParentEmail")
        properties.Add("ParentLandLine1")
        properties.Add("ParentMobile1")
        properties.Add("PupilAddressLine1")
        properties.Add("PupilAddressLine2")
        properties.Add("PupilTown")
        properties.Add("PupilCounty")
        properties.Add("PupilPostCode")
        Return properties
    End Function

    ''' <summary>
    ''' Maps a foreign key property name to the entity type it refers to. ToLower makes the match
    ''' case-insensitive, so "PupilID" becomes "pupilid" and returns tblPupil; any other name
    ''' returns Nothing, and a Nothing argument fails at ToLower.
    ''' </summary>
    Public Function GetParentEntityType(ByVal ForeignKeyPropertyName As String) As System.Type Implements IObjectWithChangeTracker.GetParentEntityType
        Select Case ForeignKeyPropertyName.ToLower
            Case "activity" : Return GetType(tblActivity)
            Case "activityplan" : Return GetType(tblActivityPlan)
            Case "ethnicgroup" : Return GetType(tblEthnicGroup)
            Case "funding" : Return GetType(tblFunding)
            Case "onlinetuitionid" : Return GetType(tblOnlineTuition)
            Case "prospectus" : Return GetType(tblProspectu)
            Case "resourcegroup" : Return GetType(tblResourceGroup)
            Case "activityrate" : Return GetType(tblActivityRate)
            Case "contactid" : Return GetType(tblContact)
            Case "teacherid" : Return GetType(tblTeacher)
            Case "pupilid" : Return GetType(tblPupil)
            Case Else : Return Nothing
        End Select
    End Function

    ''' <summary>
    ''' Same name as the collection on the related entities that holds these lines.
    ''' </summary>
    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return "tblOnlineTuitionLines"
    End Function

    ''' <summary>
    ''' Accepts only an object whose runtime type is exactly tblPupilTuition; the Is test on types
    ''' rejects subclasses. Adding goes through the collection, whose change event runs
    ''' FixuptblPupilTuitions to set the child's back-reference.
    ''' </summary>
    Public Function AddEntityToCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
        Dim entityType As Type = Entity.GetType
        If entityType Is GetType(tblPupilTuition) Then
            Me.tblPupilTuitions.Add(Entity)
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Returns True for any tblPupilTuition, whether or not it was in the collection; an item
    ''' actually removed has its back-reference cleared by FixuptblPupilTuitions if it still points
    ''' here.
    ''' </summary>
    Public Function RemoveEntityFromCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
        Dim entityType As Type = Entity.GetType
        If entityType Is GetType(tblPupilTuition) Then
            Me.tblPupilTuitions.Remove(Entity)
            Return True
        Else
            Return False
        End If
    End Function

    #End Region

End Class
End Namespace
