' Holds one waiting-list record as an entity that can be serialized and that tracks its own
' changes, keeping its foreign-key values, its references to parent entities and those parents'
' tblPupilWaitingLists collections in step. Each scalar setter passes the old value to the
' ChangeTracker and raises PropertyChanged through OnPropertyChanged, which also marks the object
' Modified. A foreign-key setter also drops a parent reference whose key no longer matches. Each
' navigation setter calls a Fixup method that moves this object between parent collections, copies
' the parent's key into the foreign key and records the old reference. While a
' DataContractSerializer read runs, IsDeserializing turns that fixup work off, and
' OnDeserializedMethod then enables tracking; Clone relies on this round trip. A change of the
' tracker's state to Deleted clears every navigation property, which detaches the object from all
' its parents.
Imports Tortenix.DataObject.Models
Imports System.ComponentModel
Imports System.Runtime.Serialization

Namespace Models
''' <summary>
''' IsReference:=True makes the DataContractSerializer write each object in the graph once and point
''' to it from then on. This lets the cycle between this entity and a parent whose collection holds
''' it be serialized and rebuilt. The KnownType list names every parent type reachable through the
''' navigation properties below.
''' </summary>
<Serializable>
<DataContract(IsReference:=True)>
<KnownType(GetType(tblActivity))>
<KnownType(GetType(tblActivityRate))>
<KnownType(GetType(tblAssessment))>
<KnownType(GetType(tblBillingType))>
<KnownType(GetType(tblContact))>
<KnownType(GetType(tblPupilTuition))>
<KnownType(GetType(tblResourceGroup))>
<KnownType(GetType(tblSubsidy))>
<KnownType(GetType(tblTeacher))>
<KnownType(GetType(tblPupil))>
<KnownType(GetType(tblDebtor))>
<KnownType(GetType(tblRemission))>
<KnownType(GetType(tblSubject))>
<KnownType(GetType(tblOnlineApplicationLine))>
Public Class tblPupilWaitingList
    Implements IObjectWithChangeTracker, INotifyPropertyChanged

    ''' <summary>
    ''' Every value is assigned through its property rather than its field, so each assignment runs
    ''' the setter's equality check. Any value that differs from the field's default passes the
    ''' ChangeTracker and raises PropertyChanged. Reading ChangeTracker for the first time here also
    ''' creates the tracker lazily.
    ''' </summary>
    Public Sub New()
        ' The key gets a fresh Guid. The setter throws only if tracking is already enabled and the
        ' state is not Added.
        PupilWaitingID = Guid.NewGuid()
        PupilID = Guid.Empty
        Debtor = Guid.Empty
        Activity = Guid.Empty
        TeacherID = Nothing
        Subject = Guid.Empty
        ' Now.Date drops the time of day, so an application made at 14:30 is stored at midnight of
        ' the same day.
        ApplicationDate = Now.Date
        StartDate = Now.Date
        Remission = Nothing
        PupilTuitionID = Nothing
        ActivityRate = Guid.Empty
        ' Strings start as "" rather than Nothing. Object.Equals(Nothing, "") is False, so these
        ' assignments go through the setter, unlike the Guid.Empty and zero assignments, which
        ' match the default field values and return at once.
        Notes = ""
        PaymentType = 0
        ChequeNo = ""
        PaymentNotes = ""
        ' The field already holds 0D, so Object.Equals is True and nothing is recorded or raised
        ' for this line.
        PaidWithApplication = 0
        BillingType = Guid.Empty
        ContactID = Guid.Empty
        ResourceSource = ""
        ' _payslipLineNo starts as Nothing, and a Nullable holding 0 boxes to a Short 0. The
        ' values therefore differ, and this line does go through the tracker, unlike PaymentType =
        ' 0 above.
        PayslipLineNo = CShort(0)
        PayslipTransID = Nothing
        ResourceGroup = Nothing
        ' AdmissionStatus starts as "N". The setter accepts any string without checking it.
        AdmissionStatus = "N"
        TeacherLetterSentDate = Nothing
        Assessment = Nothing
        VenueDsc = ""
    End Sub

    ''' <summary>
    ''' These display-only values are plain auto-properties. They travel with the serialized object,
    ''' but setting them records no original value, leaves the tracker state alone and raises no
    ''' PropertyChanged. They are also missing from GetDataboundProperties.
    ''' </summary>
    <DataMember>
    Public Property TeacherName As String
    <DataMember>
    Public Property PupilFirstName As String
    <DataMember>
    Public Property PupilLastName As String
    <DataMember>
    Public Property PayerName As String
    <DataMember>
    Public Property VenueDsc As String

    ''' <summary>
    ''' Returns the backing field directly, so the key read here is the same one the PupilWaitingID
    ''' setter protects.
    ''' </summary>
    Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
        Return _pupilWaitingID

    End Function

    ''' <summary>
    ''' A fixed label for the record type, the same for every instance.
    ''' </summary>
    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        Return "Pupil Waiting List"
    End Function

    ''' <summary>
    ''' Names the tracked scalar properties, in the form callers use to address them. PupilWaitingID
    ''' and the five display properties are left out. Subsidy and OnlineApplicationLineID are
    ''' included even though the constructor does not set them.
    ''' </summary>
    Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        Return New List(Of String) From {
            "PupilID",
            "ContactID",
            "ResourceSource",
            "ApplicationDate",
            "StartDate",
            "Notes",
            "PaymentType",
            "ChequeNo",
            "PaymentNotes",
            "PaidWithApplication",
            "PayslipTransID",
            "PayslipLineNo",
            "Debtor",
            "Activity",
            "TeacherID",
            "Subject",
            "Remission",
            "PupilTuitionID",
            "ActivityRate",
            "BillingType",
            "ResourceGroup",
            "TeacherLetterSentDate",
            "AdmissionStatus",
            "Subsidy",
            "Assessment",
            "OnlineApplicationLineID"
        }
    End Function

    ''' <summary>
    ''' Maps a foreign-key property name to the parent entity type it refers to. The name is
    ''' lowercased first, so "TeacherID", "teacherid" and "TEACHERID" all give tblTeacher. A Nothing
    ''' argument throws at ToLower.
    ''' </summary>
    Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
        Select Case ForeignKeyPropertyName.ToLower
            Case Is = "activity" : Return GetType(tblActivity)
            Case Is = "activityrate" : Return GetType(tblActivityRate)
            Case Is = "assessment" : Return GetType(tblAssessment)
            Case Is = "billingtype" : Return GetType(tblBillingType)
            Case Is = "contactid" : Return GetType(tblContact)
            Case Is = "pupiltuitionid" : Return GetType(tblPupilTuition)
            Case Is = "resourcegroup" : Return GetType(tblResourceGroup)
            Case Is = "subsidy" : Return GetType(tblSubsidy)
            Case Is = "teacherid" : Return GetType(tblTeacher)
            Case Is = "pupilid" : Return GetType(tblPupil)
            Case Is = "debtor" : Return GetType(tblDebtor)
            Case Is = "remission" : Return GetType(tblRemission)
            Case Is = "subject" : Return GetType(tblSubject)
            Case Is = "onlineapplicationlineid" : Return GetType(tblOnlineApplicationLine)

        End Select
        ' Names that are not foreign keys, such as "Notes", "PupilWaitingID" or "PayslipTransID",
        ' fall through the Select and get Nothing.
        Return Nothing

    End Function
    ''' <summary>
    ''' The returned text equals the name of the collection property on each parent, which the Fixup
    ''' methods below add this object to and remove it from.
    ''' </summary>
    Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return "tblPupilWaitingLists"
    End Function

    Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
        Dim et = Entity.GetType

        Return False
    End Function

    Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
        Dim et = Entity.GetType

        Return False
    End Function

    ''' <summary>
    ''' Makes a copy by writing this object and then reading it back through a
    ''' DataContractSerializer. Every DataMember is copied, including the navigation properties and
    ''' so the parent objects reachable from them. The copy comes back with tracking enabled,
    ''' because OnDeserializedMethod runs on it.
    ''' </summary>
    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
        Dim Serializer As New System.Runtime.Serialization.DataContractSerializer(GetType(tblPupilWaitingList))

        Using Ms As New IO.MemoryStream
            ' IsReference keeps shared parents and the back-references from their collections as
            ' single objects in the written graph.
            Serializer.WriteObject(Ms, Me)
            ' The stream must be rewound before reading, or ReadObject would start at the end of
            ' the data just written.
            Ms.Position = 0
            ' IsDeserializing is True on the new objects while ReadObject runs, so their Fixup
            ' methods do nothing and the graph is rebuilt exactly as written.
            Dim Result As tblPupilWaitingList = CType(Serializer.ReadObject(Ms), tblPupilWaitingList)

            Return Result
        End Using
    End Function

    <DataMember()>
    Public Property PupilWaitingID As Guid
        Get
            Return _pupilWaitingID
        End Get
        Set(value As Guid)
            ' A value equal to the current key returns at once, so assigning the same Guid never
            ' throws, even on a tracked object that is not Added.
            If Not Object.Equals(_pupilWaitingID, value) Then
                ' The key may change only while tracking is off or the object is Added, because a
                ' tracked, already stored row would lose its identity. Example: after tracking
                ' starts on an Unchanged object, any new Guid throws here, while an Added one
                ' accepts it.
                If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                    Throw New InvalidOperationException("The property 'PupilWaitingID' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If
                _pupilWaitingID = value
                OnPropertyChanged("PupilWaitingID")
            End If
        End Set
    End Property
    Private _pupilWaitingID As Guid
    ''' <summary>
    ''' Shows the pattern every foreign-key setter follows. A different value is first recorded as
    ''' original, then any loaded parent with another key is detached, then the field is stored and
    ''' the change is raised.
    ''' </summary>
    <DataMember()>
    Public Property PupilID As Guid
        Get
            Return _pupilID
        End Get
        Set(value As Guid)
            If Not Object.Equals(_pupilID, value) Then
                ' The old key is handed to the tracker before the field is overwritten, because
                ' afterwards it is gone.
                ChangeTracker.RecordOriginalValue("PupilID", _pupilID)
                ' While deserializing, the scalar and navigation members arrive in no guaranteed
                ' order. Clearing the reference here would break a parent that had just been set,
                ' so the check is skipped.
                If Not IsDeserializing Then
                    ' Only a parent whose own key differs is dropped. When FixuptblPupil copies
                    ' tblPupil.PupilID into this property, the keys match and the reference stays.
                    If tblPupil IsNot Nothing AndAlso Not Object.Equals(tblPupil.PupilID, value) Then
                        tblPupil = Nothing
                    End If
                End If
                _pupilID = value
                OnPropertyChanged("PupilID")
            End If
        End Set
    End Property
    Private _pupilID As Guid
    ''' <summary>
    ''' Same pattern as PupilID, tied to tblContact. A ContactID that no longer matches the loaded
    ''' contact sets tblContact to Nothing, which removes this object from that contact's
    ''' collection.
    ''' </summary>
    <DataMember()>
    Public Property ContactID As Guid
        Get
            Return _contactID
        End Get
        Set(value As Guid)
            If Not Object.Equals(_contactID, value) Then
                ChangeTracker.RecordOriginalValue("ContactID", _contactID)
                If Not IsDeserializing Then
                    If tblContact IsNot Nothing AndAlso Not Object.Equals(tblContact.ContactID, value) Then
                        tblContact = Nothing
                    End If
                End If
                _contactID = value
                OnPropertyChanged("ContactID")
            End If
        End Set
    End Property
    Private _contactID As Guid
    ''' <summary>
    ''' A plain tracked scalar with no parent. The setter records the old value, sets the state and
    ''' raises the change, nothing more.
    ''' </summary>
    <DataMember()>
    Public Property ResourceSource As String
        Get
            Return _resourceSource
        End Get
        Set(value As String)
            If Not Object.Equals(_resourceSource, value) Then
                ChangeTracker.RecordOriginalValue("ResourceSource", _resourceSource)
                _resourceSource = value
                OnPropertyChanged("ResourceSource")
            End If
        End Set
    End Property
    Private _resourceSource As String
    ''' <summary>
    ''' ApplicationDate is a non-nullable Date, so it can be moved but never cleared. Object.Equals
    ''' compares the full value, ticks included, so 9:00 and 9:01 on the same day count as a change.
    ''' </summary>
    <DataMember()>
    Public Property ApplicationDate As Date
        Get
            Return _applicationDate
        End Get
        Set(value As Date)
            If Not Object.Equals(_applicationDate, value) Then
                ChangeTracker.RecordOriginalValue("ApplicationDate", _applicationDate)
                _applicationDate = value
                OnPropertyChanged("ApplicationDate")
            End If
        End Set
    End Property
    Private _applicationDate As Date
    ''' <summary>
    ''' For Nullable values Object.Equals compares the boxed forms. Nothing against Nothing is
    ''' equal, and Nothing against a date is a change that gets recorded.
    ''' </summary>
    <DataMember()>
    Public Property StartDate As Nullable(Of Date)
        Get
            Return _startDate
        End Get
        Set(value As Nullable(Of Date))
            If Not Object.Equals(_startDate, value) Then
                ChangeTracker.RecordOriginalValue("StartDate", _startDate)
                _startDate = value
                OnPropertyChanged("StartDate")
            End If
        End Set
    End Property
    Private _startDate As Nullable(Of Date)
    <DataMember()>
    Public Property Notes As String
        Get
            Return _notes
        End Get
        Set(value As String)
            If Not Object.Equals(_notes, value) Then
                ChangeTracker.RecordOriginalValue("Notes", _notes)
                _notes = value
                OnPropertyChanged("Notes")
            End If
        End Set
    End Property
    Private _notes As String
    ''' <summary>
    ''' Stored as a Short with no range check, so any value from -32768 to 32767 is accepted.
    ''' </summary>
    <DataMember()>
    Public Property PaymentType As Short
        Get
            Return _paymentType
        End Get
        Set(value As Short)
            If Not Object.Equals(_paymentType, value) Then
                ChangeTracker.RecordOriginalValue("PaymentType", _paymentType)
                _paymentType = value
                OnPropertyChanged("PaymentType")
            End If
        End Set
    End Property
    Private _paymentType As Short
    <DataMember()>
    Public Property ChequeNo As String
        Get
            Return _chequeNo
        End Get
        Set(value As String)
            If Not Object.Equals(_chequeNo, value) Then
                ChangeTracker.RecordOriginalValue("ChequeNo", _chequeNo)
                _chequeNo = value
                OnPropertyChanged("ChequeNo")
            End If
        End Set
    End Property
    Private _chequeNo As String
    <DataMember()>
    Public Property PaymentNotes As String
        Get
            Return _paymentNotes
        End Get
        Set(value As String)
            If Not Object.Equals(_paymentNotes, value) Then
                ChangeTracker.RecordOriginalValue("PaymentNotes", _paymentNotes)
                _paymentNotes = value
                OnPropertyChanged("PaymentNotes")
            End If
        End Set
    End Property
    Private _paymentNotes As String
    ''' <summary>
    ''' Decimal equality ignores trailing zeros, so setting 5.00 when 5.0 is stored counts as no
    ''' change and raises nothing.
    ''' </summary>
    <DataMember()>
    Public Property PaidWithApplication As Decimal
        Get
            Return _paidWithApplication
        End Get
        Set(value As Decimal)
            If Not Object.Equals(_paidWithApplication, value) Then
                ChangeTracker.RecordOriginalValue("PaidWithApplication", _paidWithApplication)
                _paidWithApplication = value
                OnPropertyChanged("PaidWithApplication")
            End If
        End Set
    End Property
    Private _paidWithApplication As Decimal
    ''' <summary>
    ''' Nullable but not tied to any navigation property, so changing it never touches a parent
    ''' reference. It is paired in data with PayslipLineNo below, though neither setter checks the
    ''' other.
    ''' </summary>
    <DataMember()>
    Public Property PayslipTransID As Nullable(Of Guid)
        Get
            Return _payslipTransID
        End Get
        Set(value As Nullable(Of Guid))
            If Not Object.Equals(_payslipTransID, value) Then
                ChangeTracker.RecordOriginalValue("PayslipTransID", _payslipTransID)
                _payslipTransID = value
                OnPropertyChanged("PayslipTransID")
            End If
        End Set
    End Property
    Private _payslipTransID As Nullable(Of Guid)
    <DataMember()>
    Public Property PayslipLineNo As Nullable(Of Short)
        Get
            Return _payslipLineNo
        End Get
        Set(value As Nullable(Of Short))
            If Not Object.Equals(_payslipLineNo, value) Then
                ChangeTracker.RecordOriginalValue("PayslipLineNo", _payslipLineNo)
                _payslipLineNo = value
                OnPropertyChanged("PayslipLineNo")
            End If
        End Set
    End Property
    Private _payslipLineNo As Nullable(Of Short)
    ''' <summary>
    ''' A non-nullable foreign key checked against tblDebtor.Debtor. Because FixuptblDebtor never
    ''' clears it, the key keeps its last value even after tblDebtor is set to Nothing.
    ''' </summary>
    <DataMember()>
    Public Property Debtor As Guid
        Get
            Return _debtor
        End Get
        Set(value As Guid)
            If Not Object.Equals(_debtor, value) Then
                ChangeTracker.RecordOriginalValue("Debtor", _debtor)
                If Not IsDeserializing Then
                    If tblDebtor IsNot Nothing AndAlso Not Object.Equals(tblDebtor.Debtor, value) Then
                        tblDebtor = Nothing
                    End If
                End If
                _debtor = value
                OnPropertyChanged("Debtor")
            End If
        End Set
    End Property
    Private _debtor As Guid
    ''' <summary>
    ''' Same pattern for tblActivity, with the parent's Activity property as its key.
    ''' </summary>
    <DataMember()>
    Public Property Activity As Guid
        Get
            Return _activity
        End Get
        Set(value As Guid)
            If Not Object.Equals(_activity, value) Then
                ChangeTracker.RecordOriginalValue("Activity", _activity)
                If Not IsDeserializing Then
                    If tblActivity IsNot Nothing AndAlso Not Object.Equals(tblActivity.Activity, value) Then
                        tblActivity = Nothing
                    End If
                End If
                _activity = value
                OnPropertyChanged("Activity")
            End If
        End Set
    End Property
    Private _activity As Guid
    ''' <summary>
    ''' A nullable key whose fixup clears it. Trace: TeacherID = B while tblTeacher holds A sets
    ''' tblTeacher = Nothing. FixuptblTeacher then sets TeacherID = Nothing in a nested call, which
    ''' records and raises that change. Only after that does this setter store B, so listeners see
    ''' Nothing briefly before B.
    ''' </summary>
    <DataMember()>
    Public Property TeacherID As Nullable(Of Guid)
        Get
            Return _teacherID
        End Get
        Set(value As Nullable(Of Guid))
            If Not Object.Equals(_teacherID, value) Then
                ChangeTracker.RecordOriginalValue("TeacherID", _teacherID)
                If Not IsDeserializing Then
                    If tblTeacher IsNot Nothing AndAlso Not Object.Equals(tblTeacher.TeacherID, value) Then
                        tblTeacher = Nothing
                    End If
                End If
                _teacherID = value
                OnPropertyChanged("TeacherID")
            End If
        End Set
    End Property
    Private _teacherID As Nullable(Of Guid)
    ''' <summary>
    ''' A non-nullable foreign key checked against tblSubject.Subject. Like Debtor, it keeps its
    ''' value when tblSubject is cleared.
    ''' </summary>
    <DataMember()>
    Public Property Subject As Guid
        Get
            Return _subject
        End Get
        Set(value As Guid)
            If Not Object.Equals(_subject, value) Then
                ChangeTracker.RecordOriginalValue("Subject", _subject)
                If Not IsDeserializing Then
                    If tblSubject IsNot Nothing AndAlso Not Object.Equals(tblSubject.Subject, value) Then
                        tblSubject = Nothing
                    End If
                End If
                _subject = value
                OnPropertyChanged("Subject")
            End If
        End Set
    End Property
    Private _subject As Guid
    ''' <summary>
    ''' A nullable foreign key. Like TeacherID, it passes through Nothing in a nested call when a
    ''' mismatched tblRemission is dropped, before the new value is stored.
    ''' </summary>
    <DataMember()>
    Public Property Remission As Nullable(Of Guid)
        Get
            Return _remission
        End Get
        Set(value As Nullable(Of Guid))
            If Not Object.Equals(_remission, value) Then
                ChangeTracker.RecordOriginalValue("Remission", _remission)
                If Not IsDeserializing Then
                    If tblRemission IsNot Nothing AndAlso Not Object.Equals(tblRemission.Remission, value) Then
                        tblRemission = Nothing
                    End If
                End If
                _remission = value
                OnPropertyChanged("Remission")
            End If
        End Set
    End Property
    Private _remission As Nullable(Of Guid)
    ''' <summary>
    ''' A nullable foreign key to tblPupilTuition, with the same drop-and-nested-clear behaviour as
    ''' TeacherID.
    ''' </summary>
    <DataMember()>
    Public Property PupilTuitionID As Nullable(Of Guid)
        Get
            Return _pupilTuitionID
        End Get
        Set(value As Nullable(Of Guid))
            If Not Object.Equals(_pupilTuitionID, value) Then
                ChangeTracker.RecordOriginalValue("PupilTuitionID", _pupilTuitionID)
                If Not IsDeserializing Then
                    If tblPupilTuition IsNot Nothing AndAlso Not Object.Equals(tblPupilTuition.PupilTuitionID, value) Then
                        tblPupilTuition = Nothing
                    End If
                End If
                _pupilTuitionID = value
                OnPropertyChanged("PupilTuitionID")
            End If
        End Set
    End Property
    Private _pupilTuitionID As Nullable(Of Guid)
    ''' <summary>
    ''' A non-nullable foreign key to tblActivityRate. FixuptblActivityRate overwrites it only when
    ''' a rate object is attached.
    ''' </summary>
    <DataMember()>
    Public Property ActivityRate As Guid
        Get
            Return _activityRate
        End Get
        Set(value As Guid)
            If Not Object.Equals(_activityRate, value) Then
                ChangeTracker.RecordOriginalValue("ActivityRate", _activityRate)
                If Not IsDeserializing Then
                    If tblActivityRate IsNot Nothing AndAlso Not Object.Equals(tblActivityRate.ActivityRate, value) Then
                        tblActivityRate = Nothing
                    End If
                End If
                _activityRate = value
                OnPropertyChanged("ActivityRate")
            End If
        End Set
    End Property
    Private _activityRate As Guid
    ''' <summary>
    ''' A non-nullable foreign key to tblBillingType, which keeps its value when the navigation is
    ''' cleared.
    ''' </summary>
    <DataMember()>
    Public Property BillingType As Guid
        Get
            Return _billingType
        End Get
        Set(value As Guid)
            If Not Object.Equals(_billingType, value) Then
                ChangeTracker.RecordOriginalValue("BillingType", _billingType)
                If Not IsDeserializing Then
                    If tblBillingType IsNot Nothing AndAlso Not Object.Equals(tblBillingType.BillingType, value) Then
                        tblBillingType = Nothing
                    End If
                End If
                _billingType = value
                OnPropertyChanged("BillingType")
            End If
        End Set
    End Property
    Private _billingType As Guid
    ''' <summary>
    ''' A nullable foreign key to tblResourceGroup. It is cleared by FixuptblResourceGroup whenever
    ''' the navigation becomes Nothing.
    ''' </summary>
    <DataMember()>
    Public Property ResourceGroup As Nullable(Of Guid)
        Get
            Return _resourceGroup
        End Get
        Set(value As Nullable(Of Guid))
            If Not Object.Equals(_resourceGroup, value) Then
                ChangeTracker.RecordOriginalValue("ResourceGroup", _resourceGroup)
                If Not IsDeserializing Then
                    If tblResourceGroup IsNot Nothing AndAlso Not Object.Equals(tblResourceGroup.ResourceGroup, value) Then
                        tblResourceGroup = Nothing
                    End If
                End If
                _resourceGroup = value
                OnPropertyChanged("ResourceGroup")
            End If
        End Set
    End Property
    Private _resourceGroup As Nullable(Of Guid)
    ''' <summary>
    ''' A plain nullable date with no parent. Assigning Nothing records the previous date as its
    ''' original value.
    ''' </summary>
    <DataMember()>
    Public Property TeacherLetterSentDate As Nullable(Of Date)
        Get
            Return _teacherLetterSentDate
        End Get
        Set(value As Nullable(Of Date))
            If Not Object.Equals(_teacherLetterSentDate, value) Then
                ChangeTracker.RecordOriginalValue("TeacherLetterSentDate", _teacherLetterSentDate)
                _teacherLetterSentDate = value
                OnPropertyChanged("TeacherLetterSentDate")
            End If
        End Set
    End Property
    Private _teacherLetterSentDate As Nullable(Of Date)
    ''' <summary>
    ''' The setter stores any string, including Nothing, without checking it against the "N" used at
    ''' construction.
    ''' </summary>
    <DataMember()>
    Public Property AdmissionStatus As String
        Get
            Return _admissionStatus
        End Get
        Set(value As String)
            If Not Object.Equals(_admissionStatus, value) Then
                ChangeTracker.RecordOriginalValue("AdmissionStatus", _admissionStatus)
                _admissionStatus = value
                OnPropertyChanged("AdmissionStatus")
            End If
        End Set
    End Property
    Private _admissionStatus As String
    ''' <summary>
    ''' A nullable foreign key to tblSubsidy. Its field starts as Nothing because the constructor
    ''' does not assign it.
    ''' </summary>
    <DataMember()>
    Public Property Subsidy As Nullable(Of Guid)
        Get
            Return _subsidy
        End Get
        Set(value As Nullable(Of Guid))
            If Not Object.Equals(_subsidy, value) Then
                ChangeTracker.RecordOriginalValue("Subsidy", _subsidy)
                If Not IsDeserializing Then
                    If tblSubsidy IsNot Nothing AndAlso Not Object.Equals(tblSubsidy.Subsidy, value) Then
                        tblSubsidy = Nothing
                    End If
                End If
                _subsidy = value
                OnPropertyChanged("Subsidy")
            End If
        End Set
    End Property
    Private _subsidy As Nullable(Of Guid)
    <DataMember()>
    Public Property Assessment As Nullable(Of Guid)
        Get
            Return _assessment
        End Get
        Set(value As Nullable(Of Guid))
            If Not Object.Equals(_assessment, value) Then
                ChangeTracker.RecordOriginalValue("Assessment", _assessment)
                If Not IsDeserializing Then
                    If tblAssessment IsNot Nothing AndAlso Not Object.Equals(tblAssessment.Assessment, value) Then
                        tblAssessment = Nothing
                    End If
                End If
                _assessment = value
                OnPropertyChanged("Assessment")
            End If
        End Set
    End Property
    Private _assessment As Nullable(Of Guid)
    ''' <summary>
    ''' A nullable foreign key to tblOnlineApplicationLine. It starts as Nothing, like Subsidy, and
    ''' follows the same nested-clear path when a mismatched line is dropped.
    ''' </summary>
    <DataMember()>
    Public Property OnlineApplicationLineID As Nullable(Of Guid)
        Get
            Return _onlineApplicationLineID
        End Get
        Set(value As Nullable(Of Guid))
            If Not Object.Equals(_onlineApplicationLineID, value) Then
                ChangeTracker.RecordOriginalValue("OnlineApplicationLineID", _onlineApplicationLineID)
                If Not IsDeserializing Then
                    If tblOnlineApplicationLine IsNot Nothing AndAlso Not Object.Equals(tblOnlineApplicationLine.OnlineApplicationLineID, value) Then
                        tblOnlineApplicationLine = Nothing
                    End If
                End If
                _onlineApplicationLineID = value
                OnPropertyChanged("OnlineApplicationLineID")
            End If
        End Set
    End Property
    Private _onlineApplicationLineID As Nullable(Of Guid)

    ''' <summary>
    ''' Shows the pattern every navigation setter follows. Comparison is by reference, so assigning
    ''' another object with the same key still counts as a change and runs the fixup.
    ''' </summary>
    <DataMember()>
    Public Property tblActivity As tblActivity
        Get
            Return _tblActivity
        End Get
        Set(value As tblActivity)
            If Not ReferenceEquals(_tblActivity, value) Then
                ' The old parent must be kept, because the fixup needs it to remove this object
                ' from that parent's collection.
                Dim previousValue As tblActivity = _tblActivity
                ' The field is set before the fixup runs. The fixup and the foreign-key setter it
                ' calls read the new reference through the property, and the key check in that
                ' setter then finds a match.
                _tblActivity = value
                FixuptblActivity(previousValue)
                ' Navigation changes raise PropertyChanged without touching the tracker state.
                ' Only the scalar key set inside the fixup marks the object Modified.
                OnNavigationPropertyChanged("tblActivity")
            End If
        End Set
    End Property
    Private _tblActivity As tblActivity

    ''' <summary>
    ''' Assigning a rate object moves this entry into its collection and copies its ActivityRate
    ''' key. Assigning Nothing leaves the ActivityRate Guid unchanged.
    ''' </summary>
    <DataMember()>
    Public Property tblActivityRate As tblActivityRate
        Get
            Return _tblActivityRate
        End Get
        Set(value As tblActivityRate)
            If Not ReferenceEquals(_tblActivityRate, value) Then
                Dim previousValue As tblActivityRate = _tblActivityRate
                _tblActivityRate = value
                FixuptblActivityRate(previousValue)
                OnNavigationPropertyChanged("tblActivityRate")
            End If
        End Set
    End Property
    Private _tblActivityRate As tblActivityRate

    ''' <summary>
    ''' Assigning Nothing here also clears Assessment, because FixuptblAssessment is called without
    ''' skipKeys.
    ''' </summary>
    <DataMember()>
    Public Property tblAssessment As tblAssessment
        Get
            Return _tblAssessment
        End Get
        Set(value As tblAssessment)
            If Not ReferenceEquals(_tblAssessment, value) Then
                Dim previousValue As tblAssessment = _tblAssessment
                _tblAssessment = value
                FixuptblAssessment(previousValue)
                OnNavigationPropertyChanged("tblAssessment")
            End If
        End Set
    End Property
    Private _tblAssessment As tblAssessment

    <DataMember()>
    Public Property tblBillingType As tblBillingType
        Get
            Return _tblBillingType
        End Get
        Set(value As tblBillingType)
            If Not ReferenceEquals(_tblBillingType, value) Then
                Dim previousValue As tblBillingType = _tblBillingType
                _tblBillingType = value
                FixuptblBillingType(previousValue)
                OnNavigationPropertyChanged("tblBillingType")
            End If
        End Set
    End Property
    Private _tblBillingType As tblBillingType

    ''' <summary>
    ''' Same pattern for the contact. Setting a contact copies its ContactID, and Nothing leaves
    ''' ContactID as it was.
    ''' </summary>
    <DataMember()>
    Public Property tblContact As tblContact
        Get
            Return _tblContact
        End Get
        Set(value As tblContact)
            If Not ReferenceEquals(_tblContact, value) Then
                Dim previousValue As tblContact = _tblContact
                _tblContact = value
                FixuptblContact(previousValue)
                OnNavigationPropertyChanged("tblContact")
            End If
        End Set
    End Property
    Private _tblContact As tblContact

    ''' <summary>
    ''' Clearing this reference also sets PupilTuitionID to Nothing through the fixup.
    ''' </summary>
    <DataMember()>
    Public Property tblPupilTuition As tblPupilTuition
        Get
            Return _tblPupilTuition
        End Get
        Set(value As tblPupilTuition)
            If Not ReferenceEquals(_tblPupilTuition, value) Then
                Dim previousValue As tblPupilTuition = _tblPupilTuition
                _tblPupilTuition = value
                FixuptblPupilTuition(previousValue)
                OnNavigationPropertyChanged("tblPupilTuition")
            End If
        End Set
    End Property
    Private _tblPupilTuition As tblPupilTuition

    <DataMember()>
    Public Property tblResourceGroup As tblResourceGroup
        Get
            Return _tblResourceGroup
        End Get
        Set(value As tblResourceGroup)
            If Not ReferenceEquals(_tblResourceGroup, value) Then
                Dim previousValue As tblResourceGroup = _tblResourceGroup
                _tblResourceGroup = value
                FixuptblResourceGroup(previousValue)
                OnNavigationPropertyChanged("tblResourceGroup")
            End If
        End Set
    End Property
    Private _tblResourceGroup As tblResourceGroup

    <DataMember()>
    Public Property tblSubsidy As tblSubsidy
        Get
            Return _tblSubsidy
        End Get
        Set(value As tblSubsidy)
            If Not ReferenceEquals(_tblSubsidy, value) Then
                Dim previousValue As tblSubsidy = _tblSubsidy
                _tblSubsidy = value
                FixuptblSubsidy(previousValue)
                OnNavigationPropertyChanged("tblSubsidy")
            End If
        End Set
    End Property
    Private _tblSubsidy As tblSubsidy

    ''' <summary>
    ''' Setting a teacher copies its TeacherID. Setting Nothing clears TeacherID as well, unlike the
    ''' non-nullable keys.
    ''' </summary>
    <DataMember()>
    Public Property tblTeacher As tblTeacher
        Get
            Return _tblTeacher
        End Get
        Set(value As tblTeacher)
            If Not ReferenceEquals(_tblTeacher, value) Then
                Dim previousValue As tblTeacher = _tblTeacher
                _tblTeacher = value
                FixuptblTeacher(previousValue)
                OnNavigationPropertyChanged("tblTeacher")
            End If
        End Set
    End Property
    Private _tblTeacher As tblTeacher

    ''' <summary>
    ''' Setting a pupil copies PupilID from it. Setting Nothing detaches this object from the old
    ''' pupil's collection but keeps the PupilID value.
    ''' </summary>
    <DataMember()>
    Public Property tblPupil As tblPupil
        Get
            Return _tblPupil
        End Get
        Set(value As tblPupil)
            If Not ReferenceEquals(_tblPupil, value) Then
                Dim previousValue As tblPupil = _tblPupil
                _tblPupil = value
                FixuptblPupil(previousValue)
                OnNavigationPropertyChanged("tblPupil")
            End If
        End Set
    End Property
    Private _tblPupil As tblPupil

    <DataMember()>
    Public Property tblDebtor As tblDebtor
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
    Public Property tblRemission As tblRemission
        Get
            Return _tblRemission
        End Get
        Set(value As tblRemission)
            If Not ReferenceEquals(_tblRemission, value) Then
                Dim previousValue As tblRemission = _tblRemission
                _tblRemission = value
                FixuptblRemission(previousValue)
                OnNavigationPropertyChanged("tblRemission")
            End If
        End Set
    End Property
    Private _tblRemission As tblRemission

    <DataMember()>
    Public Property tblSubject As tblSubject
        Get
            Return _tblSubject
        End Get
        Set(value As tblSubject)
            If Not ReferenceEquals(_tblSubject, value) Then
                Dim previousValue As tblSubject = _tblSubject
                _tblSubject = value
                FixuptblSubject(previousValue)
                OnNavigationPropertyChanged("tblSubject")
            End If
        End Set
    End Property
    Private _tblSubject As tblSubject

    <DataMember()>
    Public Property tblOnlineApplicationLine As tblOnlineApplicationLine
        Get
            Return _tblOnlineApplicationLine
        End Get
        Set(value As tblOnlineApplicationLine)
            If Not ReferenceEquals(_tblOnlineApplicationLine, value) Then
                Dim previousValue As tblOnlineApplicationLine = _tblOnlineApplicationLine
                _tblOnlineApplicationLine = value
                FixuptblOnlineApplicationLine(previousValue)
                OnNavigationPropertyChanged("tblOnlineApplicationLine")
            End If
        End Set
    End Property
    Private _tblOnlineApplicationLine As tblOnlineApplicationLine

#Region "Change Tracking"

    ''' <summary>
    ''' Scalar changes mark the object Modified unless it is Added or Deleted. New rows thus stay
    ''' inserts and deleted rows stay deletes, whatever is edited afterwards.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
        If (ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted) Then
            ChangeTracker.State = ObjectState.Modified
        End If
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Raises the event only. The tracker state is left alone here, because the foreign-key setter
    ''' called by the fixup marks Modified when the key really changes.
    ''' </summary>
    Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' The event is Private, so listeners can subscribe only through the INotifyPropertyChanged
    ''' interface.
    ''' </summary>
    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Created on first read, so every setter can call ChangeTracker without a null check. Each
    ''' tracker this object holds gets exactly one ObjectStateChanging handler.
    ''' </summary>
    <DataMember()>
    Public Property ChangeTracker As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
        Get
            If _changeTracker Is Nothing Then
                _changeTracker = New ObjectChangeTracker()
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            Return _changeTracker
        End Get
        Set(value As ObjectChangeTracker)
            ' The handler is removed from the old tracker before the swap. A discarded tracker
            ' that later moves to Deleted can then no longer clear this object's navigation
            ' properties.
            If Not _changeTracker Is Nothing Then
                RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            _changeTracker = value
            If Not _changeTracker Is Nothing Then
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
        End Set
    End Property
    ''' <summary>
    ''' NonSerialized affects only field-based serialization under Serializable. The DataContract
    ''' path carries the tracker through the DataMember property above.
    ''' </summary>
    <NonSerialized>
    Private _changeTracker As ObjectChangeTracker

    ''' <summary>
    ''' When the tracker moves to Deleted, every parent reference is cleared. Through the fixups
    ''' this takes the object out of each parent's collection and sets the nullable foreign keys to
    ''' Nothing.
    ''' </summary>
    Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
        If e.NewState = ObjectState.Deleted Then
            ClearNavigationProperties()
        End If
    End Sub


    ''' <summary>
    ''' True only between OnDeserializingMethod and OnDeserializedMethod. It makes the Fixup methods
    ''' and the foreign-key setters leave references alone while members arrive in serializer order.
    ''' </summary>
    Private _isDeserializing As Boolean
    Protected Property IsDeserializing As Boolean
        Get
            Return _isDeserializing
        End Get
        Private Set(value As Boolean)
            _isDeserializing = value
        End Set
    End Property
    ''' <summary>
    ''' Called by the serializer before any member is set, so the guard is active for every setter
    ''' it runs.
    ''' </summary>
    <OnDeserializing>
    Public Sub OnDeserializingMethod(context As System.Runtime.Serialization.StreamingContext)
        _isDeserializing = True
    End Sub

    ''' <summary>
    ''' Clears the guard once all members are set, then turns tracking on, so later edits of a
    ''' deserialized or cloned object are recorded.
    ''' </summary>
    <OnDeserialized>
    Public Sub OnDeserializedMethod(context As System.Runtime.Serialization.StreamingContext)
        _isDeserializing = False
        ChangeTracker.ChangeTrackingEnabled = True
    End Sub

    ''' <summary>
    ''' Each assignment goes through its property setter, so each one runs its fixup and detaches
    ''' this object from that parent. The nullable keys (Assessment, PupilTuitionID, ResourceGroup,
    ''' Subsidy, TeacherID, Remission, OnlineApplicationLineID) are cleared along the way, and the
    ''' rest keep their values.
    ''' </summary>
    Protected Overridable Sub ClearNavigationProperties()
        Me.tblActivity = Nothing
        Me.tblActivityRate = Nothing
        Me.tblAssessment = Nothing
        Me.tblBillingType = Nothing
        Me.tblContact = Nothing
        Me.tblPupilTuition = Nothing
        Me.tblResourceGroup = Nothing
        Me.tblSubsidy = Nothing
        Me.tblTeacher = Nothing
        Me.tblPupil = Nothing
        Me.tblDebtor = Nothing
        Me.tblRemission = Nothing
        Me.tblSubject = Nothing
        Me.tblOnlineApplicationLine = Nothing
    End Sub

#End Region

    ''' <summary>
    ''' Keeps three things in line after tblActivity changes: the old and new parents' collections,
    ''' the Activity key, and the original-value record for the reference. It runs after the field
    ''' already holds the new parent.
    ''' </summary>
    Private Sub FixuptblActivity(previousValue As tblActivity)
        ' Nothing is fixed up during deserialization, because the collections and keys arrive as
        ' serialized and adding or recording here would duplicate or distort them.
        If IsDeserializing Then
            Return
        End If

        ' The Contains check keeps Remove from being asked to take out an entry the old parent
        ' never held.
        If previousValue IsNot Nothing AndAlso previousValue.tblPupilWaitingLists.Contains(Me) Then
            previousValue.tblPupilWaitingLists.Remove(Me)
        End If

        ' The Contains check stops a second copy of this object from being added when the parent's
        ' collection already lists it.
        If tblActivity IsNot Nothing Then
            If Not tblActivity.tblPupilWaitingLists.Contains(Me) Then
                tblActivity.tblPupilWaitingLists.Add(Me)
            End If

            ' Copying the key through the property records it and marks the object Modified. The
            ' Activity setter then sees a matching parent and keeps the reference.
            Activity = tblActivity.Activity
        End If

        ' Reference changes are recorded only while tracking is on, so building the graph before
        ' tracking starts leaves no original values.
        If ChangeTracker.ChangeTrackingEnabled Then
            ' If the stored original reference is the parent just assigned, the navigation is back
            ' where it started and its entry is removed. Example: moving from A to B hands A to
            ' RecordOriginalValue, and if A is kept, moving back to A finds it and drops the
            ' entry.
            If ChangeTracker.OriginalValues.ContainsKey("tblActivity") AndAlso ChangeTracker.OriginalValues("tblActivity") Is tblActivity Then
                ChangeTracker.OriginalValues.Remove("tblActivity")
            Else
                ChangeTracker.RecordOriginalValue("tblActivity", previousValue)
            End If
            ' A parent attached to a tracked object has its own tracking switched on, so edits to
            ' it are recorded too.
            If tblActivity IsNot Nothing AndAlso Not tblActivity.ChangeTracker.ChangeTrackingEnabled Then
                tblActivity.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same steps as FixuptblActivity for the rate. Clearing the reference leaves ActivityRate as
    ''' it was, because that key cannot be Nothing.
    ''' </summary>
    Private Sub FixuptblActivityRate(previousValue As tblActivityRate)
        If IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblPupilWaitingLists.Contains(Me) Then
            previousValue.tblPupilWaitingLists.Remove(Me)
        End If

        If tblActivityRate IsNot Nothing Then
            If Not tblActivityRate.tblPupilWaitingLists.Contains(Me) Then
                tblActivityRate.tblPupilWaitingLists.Add(Me)
            End If

            ActivityRate = tblActivityRate.ActivityRate
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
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

    ''' <summary>
    ''' Follows FixuptblActivity, but a Nothing navigation also clears the nullable Assessment key
    ''' unless skipKeys is True. Every call in this class uses the default False.
    ''' </summary>
    Private Sub FixuptblAssessment(previousValue As tblAssessment, Optional skipKeys As Boolean = False)
        If IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblPupilWaitingLists.Contains(Me) Then
            previousValue.tblPupilWaitingLists.Remove(Me)
        End If

        If tblAssessment IsNot Nothing Then
            If Not tblAssessment.tblPupilWaitingLists.Contains(Me) Then
                tblAssessment.tblPupilWaitingLists.Add(Me)
            End If

            Assessment = tblAssessment.Assessment
        ElseIf Not skipKeys Then
            ' Clearing the key goes through the Assessment setter. The setter finds tblAssessment
            ' already Nothing, then records the old Guid and raises the change.
            Assessment = Nothing
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblAssessment") AndAlso ChangeTracker.OriginalValues("tblAssessment") Is tblAssessment Then
                ChangeTracker.OriginalValues.Remove("tblAssessment")
            Else
                ChangeTracker.RecordOriginalValue("tblAssessment", previousValue)
            End If
            If tblAssessment IsNot Nothing AndAlso Not tblAssessment.ChangeTracker.ChangeTrackingEnabled Then
                tblAssessment.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same steps as FixuptblActivity for billing type. BillingType keeps its last Guid when the
    ''' reference is cleared.
    ''' </summary>
    Private Sub FixuptblBillingType(previousValue As tblBillingType)
        If IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblPupilWaitingLists.Contains(Me) Then
            previousValue.tblPupilWaitingLists.Remove(Me)
        End If

        If tblBillingType IsNot Nothing Then
            If Not tblBillingType.tblPupilWaitingLists.Contains(Me) Then
                tblBillingType.tblPupilWaitingLists.Add(Me)
            End If

            BillingType = tblBillingType.BillingType
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblBillingType") AndAlso ChangeTracker.OriginalValues("tblBillingType") Is tblBillingType Then
                ChangeTracker.OriginalValues.Remove("tblBillingType")
            Else
                ChangeTracker.RecordOriginalValue("tblBillingType", previousValue)
            End If
            If tblBillingType IsNot Nothing AndAlso Not tblBillingType.ChangeTracker.ChangeTrackingEnabled Then
                tblBillingType.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same steps as FixuptblActivity for the contact. A new contact's ContactID is copied in, and
    ''' clearing the contact leaves ContactID unchanged.
    ''' </summary>
    Private Sub FixuptblContact(previousValue As tblContact)
        If IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblPupilWaitingLists.Contains(Me) Then
            previousValue.tblPupilWaitingLists.Remove(Me)
        End If

        If tblContact IsNot Nothing Then
            If Not tblContact.tblPupilWaitingLists.Contains(Me) Then
                tblContact.tblPupilWaitingLists.Add(Me)
            End If

            ContactID = tblContact.ContactID
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblContact") AndAlso ChangeTracker.OriginalValues("tblContact") Is tblContact Then
                ChangeTracker.OriginalValues.Remove("tblContact")
            Else
                ChangeTracker.RecordOriginalValue("tblContact", previousValue)
            End If
            If tblContact IsNot Nothing AndAlso Not tblContact.ChangeTracker.ChangeTrackingEnabled Then
                tblContact.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Like FixuptblAssessment. A Nothing reference also sets PupilTuitionID to Nothing, because
    ''' the class always calls this with skipKeys left False.
    ''' </summary>
    Private Sub FixuptblPupilTuition(previousValue As tblPupilTuition, Optional skipKeys As Boolean = False)
        If IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblPupilWaitingLists.Contains(Me) Then
            previousValue.tblPupilWaitingLists.Remove(Me)
        End If

        If tblPupilTuition IsNot Nothing Then
            If Not tblPupilTuition.tblPupilWaitingLists.Contains(Me) Then
                tblPupilTuition.tblPupilWaitingLists.Add(Me)
            End If

            PupilTuitionID = tblPupilTuition.PupilTuitionID
        ElseIf Not skipKeys Then
            PupilTuitionID = Nothing
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblPupilTuition") AndAlso ChangeTracker.OriginalValues("tblPupilTuition") Is tblPupilTuition Then
                ChangeTracker.OriginalValues.Remove("tblPupilTuition")
            Else
                ChangeTracker.RecordOriginalValue("tblPupilTuition", previousValue)
            End If
            If tblPupilTuition IsNot Nothing AndAlso Not tblPupilTuition.ChangeTracker.ChangeTrackingEnabled Then
                tblPupilTuition.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Like FixuptblAssessment for the resource group. The nullable ResourceGroup key follows the
    ''' reference, including being cleared with it.
    ''' </summary>
    Private Sub FixuptblResourceGroup(previousValue As tblResourceGroup, Optional skipKeys As Boolean = False)
        If IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblPupilWaitingLists.Contains(Me) Then
            previousValue.tblPupilWaitingLists.Remove(Me)
        End If

        If tblResourceGroup IsNot Nothing Then
            If Not tblResourceGroup.tblPupilWaitingLists.Contains(Me) Then
                tblResourceGroup.tblPupilWaitingLists.Add(Me)
            End If

            ResourceGroup = tblResourceGroup.ResourceGroup
        ElseIf Not skipKeys Then
            ResourceGroup = Nothing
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

    ''' <summary>
    ''' Like FixuptblAssessment for the subsidy. Attaching copies Subsidy from the parent, and
    ''' detaching sets it to Nothing.
    ''' </summary>
    Private Sub FixuptblSubsidy(previousValue As tblSubsidy, Optional skipKeys As Boolean = False)
        If IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblPupilWaitingLists.Contains(Me) Then
            previousValue.tblPupilWaitingLists.Remove(Me)
        End If

        If tblSubsidy IsNot Nothing Then
            If Not tblSubsidy.tblPupilWaitingLists.Contains(Me) Then
                tblSubsidy.tblPupilWaitingLists.Add(Me)
            End If

            Subsidy = tblSubsidy.Subsidy
        ElseIf Not skipKeys Then
            Subsidy = Nothing
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblSubsidy") AndAlso ChangeTracker.OriginalValues("tblSubsidy") Is tblSubsidy Then
                ChangeTracker.OriginalValues.Remove("tblSubsidy")
            Else
                ChangeTracker.RecordOriginalValue("tblSubsidy", previousValue)
            End If
            If tblSubsidy IsNot Nothing AndAlso Not tblSubsidy.ChangeTracker.ChangeTrackingEnabled Then
                tblSubsidy.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Like FixuptblAssessment for the teacher. Detaching sets TeacherID to Nothing, which is the
    ''' nested call traced at the TeacherID property.
    ''' </summary>
    Private Sub FixuptblTeacher(previousValue As tblTeacher, Optional skipKeys As Boolean = False)
        If IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblPupilWaitingLists.Contains(Me) Then
            previousValue.tblPupilWaitingLists.Remove(Me)
        End If

        If tblTeacher IsNot Nothing Then
            If Not tblTeacher.tblPupilWaitingLists.Contains(Me) Then
                tblTeacher.tblPupilWaitingLists.Add(Me)
            End If

            TeacherID = tblTeacher.TeacherID
        ElseIf Not skipKeys Then
            TeacherID = Nothing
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

    ''' <summary>
    ''' Same steps as FixuptblActivity for the pupil. PupilID is non-nullable, so it is overwritten
    ''' on attach and kept on detach.
    ''' </summary>
    Private Sub FixuptblPupil(previousValue As tblPupil)
        If IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblPupilWaitingLists.Contains(Me) Then
            previousValue.tblPupilWaitingLists.Remove(Me)
        End If

        If tblPupil IsNot Nothing Then
            If Not tblPupil.tblPupilWaitingLists.Contains(Me) Then
                tblPupil.tblPupilWaitingLists.Add(Me)
            End If

            PupilID = tblPupil.PupilID
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblPupil") AndAlso ChangeTracker.OriginalValues("tblPupil") Is tblPupil Then
                ChangeTracker.OriginalValues.Remove("tblPupil")
            Else
                ChangeTracker.RecordOriginalValue("tblPupil", previousValue)
            End If
            If tblPupil IsNot Nothing AndAlso Not tblPupil.ChangeTracker.ChangeTrackingEnabled Then
                tblPupil.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same steps as FixuptblActivity for the debtor. The Debtor key changes only when a debtor
    ''' object is attached.
    ''' </summary>
    Private Sub FixuptblDebtor(previousValue As tblDebtor)
        If IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblPupilWaitingLists.Contains(Me) Then
            previousValue.tblPupilWaitingLists.Remove(Me)
        End If

        If tblDebtor IsNot Nothing Then
            If Not tblDebtor.tblPupilWaitingLists.Contains(Me) Then
                tblDebtor.tblPupilWaitingLists.Add(Me)
            End If

            Debtor = tblDebtor.Debtor
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblDebtor") AndAlso ChangeTracker.OriginalValues("tblDebtor") Is tblDebtor Then
                ChangeTracker.OriginalValues.Remove("tblDebtor")
            Else
                ChangeTracker.RecordOriginalValue("tblDebtor", previousValue)
            End If
            If tblDebtor IsNot Nothing AndAlso Not tblDebtor.ChangeTracker.ChangeTrackingEnabled Then
                tblDebtor.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Like FixuptblAssessment for remission. A Nothing reference clears the nullable Remission key
    ''' too.
    ''' </summary>
    Private Sub FixuptblRemission(previousValue As tblRemission, Optional skipKeys As Boolean = False)
        If IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblPupilWaitingLists.Contains(Me) Then
            previousValue.tblPupilWaitingLists.Remove(Me)
        End If

        If tblRemission IsNot Nothing Then
            If Not tblRemission.tblPupilWaitingLists.Contains(Me) Then
                tblRemission.tblPupilWaitingLists.Add(Me)
            End If

            Remission = tblRemission.Remission
        ElseIf Not skipKeys Then
            Remission = Nothing
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblRemission") AndAlso ChangeTracker.OriginalValues("tblRemission") Is tblRemission Then
                ChangeTracker.OriginalValues.Remove("tblRemission")
            Else
                ChangeTracker.RecordOriginalValue("tblRemission", previousValue)
            End If
            If tblRemission IsNot Nothing AndAlso Not tblRemission.ChangeTracker.ChangeTrackingEnabled Then
                tblRemission.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same steps as FixuptblActivity for the subject. Subject keeps its Guid when the reference is
    ''' cleared.
    ''' </summary>
    Private Sub FixuptblSubject(previousValue As tblSubject)
        If IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblPupilWaitingLists.Contains(Me) Then
            previousValue.tblPupilWaitingLists.Remove(Me)
        End If

        If tblSubject IsNot Nothing Then
            If Not tblSubject.tblPupilWaitingLists.Contains(Me) Then
                tblSubject.tblPupilWaitingLists.Add(Me)
            End If

            Subject = tblSubject.Subject
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblSubject") AndAlso ChangeTracker.OriginalValues("tblSubject") Is tblSubject Then
                ChangeTracker.OriginalValues.Remove("tblSubject")
            Else
                ChangeTracker.RecordOriginalValue("tblSubject", previousValue)
            End If
            If tblSubject IsNot Nothing AndAlso Not tblSubject.ChangeTracker.ChangeTrackingEnabled Then
                tblSubject.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Like FixuptblAssessment for the online application line. It is the last fixup that
    ''' ClearNavigationProperties reaches, and it clears OnlineApplicationLineID when the reference
    ''' goes.
    ''' </summary>
    Private Sub FixuptblOnlineApplicationLine(previousValue As tblOnlineApplicationLine, Optional skipKeys As Boolean = False)
        If IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblPupilWaitingLists.Contains(Me) Then
            previousValue.tblPupilWaitingLists.Remove(Me)
        End If

        If tblOnlineApplicationLine IsNot Nothing Then
            If Not tblOnlineApplicationLine.tblPupilWaitingLists.Contains(Me) Then
                tblOnlineApplicationLine.tblPupilWaitingLists.Add(Me)
            End If

            OnlineApplicationLineID = tblOnlineApplicationLine.OnlineApplicationLineID
        ElseIf Not skipKeys Then
            OnlineApplicationLineID = Nothing
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblOnlineApplicationLine") AndAlso ChangeTracker.OriginalValues("tblOnlineApplicationLine") Is tblOnlineApplicationLine Then
                ChangeTracker.OriginalValues.Remove("tblOnlineApplicationLine")
            Else
                ChangeTracker.RecordOriginalValue("tblOnlineApplicationLine", previousValue)
            End If
            If tblOnlineApplicationLine IsNot Nothing AndAlso Not tblOnlineApplicationLine.ChangeTracker.ChangeTrackingEnabled Then
                tblOnlineApplicationLine.StartTracking()
            End If
        End If
    End Sub

End Class
End Namespace
