' Represents one diary pupil record as a change-tracked data object that DataContractSerializer
' can carry, linked to twelve related records, each through a key property and a reference
' property. A scalar or key setter ignores equal values, records the old value on the
' ChangeTracker, drops any reference whose key no longer matches, then raises PropertyChanged and
' marks the record Modified unless it is Added or Deleted. A reference setter swaps its field and
' runs its Fixup method. The Fixup moves this record from the old parent's tblDiaryPupils to the
' new one's, copies the parent's key back, and records the old reference while tracking is on.
' Between the deserialization callbacks every Fixup and key check is suspended, and moving the
' tracker to Deleted clears every reference.
Imports System
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.IO
Imports System.Linq
Imports System.Runtime.Serialization
Namespace Models
''' <summary>
''' KnownType lists every related record type so DataContractSerializer can resolve them across
''' Windows Communication Foundation calls. IsReference:=True keeps shared references and cycles
''' intact, since each related record holds this one in its tblDiaryPupils.
''' </summary>
<Serializable(),
 DataContract(IsReference:=True),
 KnownType(GetType(tblAssessment)),
 KnownType(GetType(tblCoachRouteStop)),
 KnownType(GetType(tblDiaryActivity)),
 KnownType(GetType(tblPupilPath)),
 KnownType(GetType(tblPupilTuition)),
 KnownType(GetType(tblRegisterKey)),
 KnownType(GetType(tblSubsidy)),
 KnownType(GetType(tblActivityRate)),
 KnownType(GetType(tblContact)),
 KnownType(GetType(tblDebtor)),
 KnownType(GetType(tblRemission)),
 KnownType(GetType(tblSubject))>
Public Class tblDiaryPupil
    Implements IObjectWithChangeTracker
    Implements INotifyPropertyChanged
    ''' <summary>
    ''' The constructor does no work, and DataContractSerializer builds instances without calling
    ''' it, so setup placed here would not run on deserialized or cloned records; the tracker is
    ''' instead built on first read of ChangeTracker.
    ''' </summary>
    Public Sub New()
    End Sub
    ''' <summary>
    ''' The record's identity for the tracker is its DiaryPupilID.
    ''' </summary>
    Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
        ' The DiaryPupilID setter throws on any change while tracking is on and the state is not
        ' Added, so once a saved record is tracked this key stays fixed.
        Return Me.DiaryPupilID
    End Function
    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        ' The label is a fixed string, the same for every instance, and depends on no field value.
        Return "Diary Pupil"
    End Function
    ''' <summary>
    ''' A new list is built on each call. The key DiaryPupilID and the navigation properties are
    ''' left out, so only stored scalar and key values are listed.
    ''' </summary>
    Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        ' The names are plain strings that must match property names, so renaming a property means
        ' editing its entry here. CoachRoute and PupilBillingPeriod are listed even though neither
        ' has a reference property or a case in GetParentEntityType.
        Dim DataboundProperties As List(Of String) = New List(Of String)
        DataboundProperties.Add("DiaryActivityID")
        DataboundProperties.Add("PupilPathID")
        DataboundProperties.Add("SessionNo")
        DataboundProperties.Add("SessionMakeUpNo")
        DataboundProperties.Add("Offset")
        DataboundProperties.Add("Duration")
        DataboundProperties.Add("ContactID")
        DataboundProperties.Add("BillingStatus")
        DataboundProperties.Add("Notes")
        DataboundProperties.Add("RegistryKey")
        DataboundProperties.Add("PupilBillingPeriod")
        DataboundProperties.Add("TeachingGroup")
        DataboundProperties.Add("Assessment")
        DataboundProperties.Add("Subject")
        DataboundProperties.Add("ActivityRate")
        DataboundProperties.Add("Debtor")
        DataboundProperties.Add("Remission")
        DataboundProperties.Add("Subsidy")
        DataboundProperties.Add("UnaccompaniedLeaver")
        DataboundProperties.Add("PreviousExperience")
        DataboundProperties.Add("StartingLevel")
        DataboundProperties.Add("RequiresAssessment")
        DataboundProperties.Add("CoachRoute")
        DataboundProperties.Add("CoachRouteStop")
        ' Entries come back in the order of the Add calls, and each caller gets its own list, so
        ' changing it does not affect later calls.
        Return DataboundProperties
    End Function
    ''' <summary>
    ''' Matching is case-insensitive because the name is lowered first. The argument must not be
    ''' Nothing. Names with no case here, such as CoachRoute, PupilBillingPeriod or any non-key
    ''' property, return Nothing.
    ''' </summary>
    Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
        ' For example, "ContactID" lowers to "contactid" and yields tblContact, and "Assessment"
        ' yields tblAssessment. "PupilPathID" yields tblPupilPath and never tblPupilTuition,
        ' although PupilPathID is also written from tblPupilTuition.
        Select Case ForeignKeyPropertyName.ToLower
            Case "assessment" : Return GetType(tblAssessment)
            Case "coachroutestop" : Return GetType(tblCoachRouteStop)
            Case "diaryactivityid" : Return GetType(tblDiaryActivity)
            Case "pupilpathid" : Return GetType(tblPupilPath)
            Case "registrykey" : Return GetType(tblRegisterKey)
            Case "subsidy" : Return GetType(tblSubsidy)
            Case "activityrate" : Return GetType(tblActivityRate)
            Case "contactid" : Return GetType(tblContact)
            Case "debtor" : Return GetType(tblDebtor)
            Case "remission" : Return GetType(tblRemission)
            Case "subject" : Return GetType(tblSubject)
        End Select
        ' This is reached for every unmatched name, including scalar ones such as "Notes" and
        ' names that are not properties at all, so callers must handle a Nothing type.
        Return Nothing
    End Function
    ''' <summary>
    ''' This is the set name used for this record type.
    ''' </summary>
    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return "tblDiaryPupils"
    End Function
    Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
        ' GetType is called on the argument, so passing Nothing throws NullReferenceException
        ' before any result is returned.
        Dim SourceType As Type = Entity.GetType()
        ' For any other entity the result is False, and no collection on this record is changed.
        Return False
    End Function
    Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
        Dim SourceType As Type = Entity.GetType()
        Return False
    End Function
    ''' <summary>
    ''' Deep copy by a DataContractSerializer round trip. Related records are data members and
    ''' references are preserved, so every record reachable from this one is copied too, along with
    ''' the change tracker.
    ''' </summary>
    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
        ' A new serializer is built on each call for the root type. The KnownType list on the
        ' class is what lets it write the related record types found in the graph.
        Dim dcs As DataContractSerializer = New DataContractSerializer(GetType(tblDiaryPupil))
        Using ms As MemoryStream = New MemoryStream()
            dcs.WriteObject(ms, Me)
            ' The stream is rewound after writing. Otherwise ReadObject would begin at the end and
            ' find no data.
            ms.Position = 0
            ' ReadObject runs OnDeserializingMethod and OnDeserializedMethod on each tblDiaryPupil
            ' it rebuilds. Fixups therefore stay off while the copy is assembled, and the copy's
            ' collections come only from the serialized graph.
            Return CType(dcs.ReadObject(ms), tblDiaryPupil)
        End Using
    End Function
    ''' <summary>
    ''' This backing field holds the record's own key. Unlike every other scalar field, its old
    ''' value is never recorded as an original value.
    ''' </summary>
    Private _diaryPupilID As Guid
    <DataMember()>
    Public Property DiaryPupilID() As Guid
        Get
            Return _diaryPupilID
        End Get
        Set
            ' The equality test comes first, so assigning the current key again returns quietly
            ' even when tracking is on and the record is not Added.
            If Not Object.Equals(_diaryPupilID, value) Then
                ' The key can change only while tracking is off or the record is Added. No
                ' original value is recorded because the record is identified by this key.
                If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                    ' For example, with tracking on and the state Modified, assigning a different
                    ' Guid throws here and leaves the field untouched. The same assignment is
                    ' allowed while the state is Added. Reading ChangeTracker here creates a
                    ' tracker if none exists yet.
                    Throw New InvalidOperationException("The property 'DiaryPupilID' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If
                _diaryPupilID = value
                ' An Added record stays Added after this call, so giving a new record its key does
                ' not mark it Modified.
                OnPropertyChanged("DiaryPupilID")
            End If
        End Set
    End Property
    ''' <summary>
    ''' This is the foreign key for tblDiaryActivity. FixuptblDiaryActivity writes it from the
    ''' parent's DiaryActivityID whenever a parent is attached.
    ''' </summary>
    Private _diaryActivityID As Guid
    <DataMember()>
    Public Property DiaryActivityID() As Guid
        Get
            Return _diaryActivityID
        End Get
        Set
            If Not Object.Equals(_diaryActivityID, value) Then
                ' The old value is recorded before any reference is cleared, so the tracker holds
                ' the key the record had when this assignment began.
                ChangeTracker.RecordOriginalValue("DiaryActivityID", _diaryActivityID)
                ' Only a reference whose key differs from the new value is dropped, so the key and
                ' the reference never disagree. This is skipped while deserializing because the
                ' key may arrive before the reference it belongs to.
                If Not IsDeserializing Then
                    If Me.tblDiaryActivity IsNot Nothing AndAlso Not Object.Equals(Me.tblDiaryActivity.DiaryActivityID, value) Then
                        Me.tblDiaryActivity = Nothing
                    End If
                End If
                ' Clearing a mismatched reference above runs its fixup, which can write the key
                ' back. This assignment comes last so the value passed in is what stays.
                _diaryActivityID = value
                ' The event is raised only after the field holds the new value, so PropertyChanged
                ' handlers that read DiaryActivityID see it.
                OnPropertyChanged("DiaryActivityID")
            End If
        End Set
    End Property
    ''' <summary>
    ''' This foreign key is shared by two references, tblPupilPath and tblPupilTuition, and both of
    ''' their Fixups write it.
    ''' </summary>
    Private _pupilPathID As Guid
    <DataMember()>
    Public Property PupilPathID() As Guid
        Get
            Return _pupilPathID
        End Get
        Set
            If Not Object.Equals(_pupilPathID, value) Then
                ChangeTracker.RecordOriginalValue("PupilPathID", _pupilPathID)
                If Not IsDeserializing Then
                    ' Example: with tblPupilPath.PupilPathID equal to P1, assigning P2 clears
                    ' tblPupilPath, and FixuptblPupilPath removes this record from P1's
                    ' tblDiaryPupils.
                    If Me.tblPupilPath IsNot Nothing AndAlso Not Object.Equals(Me.tblPupilPath.PupilPathID, value) Then
                        Me.tblPupilPath = Nothing
                    End If
                    ' The same new value is also compared with tblPupilTuition.PupilTuitionID, so
                    ' after this setter each reference still held has a key equal to the value. A
                    ' tuition whose PupilTuitionID differs is dropped even when the path matches.
                    If Me.tblPupilTuition IsNot Nothing AndAlso Not Object.Equals(Me.tblPupilTuition.PupilTuitionID, value) Then
                        Me.tblPupilTuition = Nothing
                    End If
                End If
                ' Clearing either reference above leaves PupilPathID unchanged, because neither
                ' FixuptblPupilPath nor FixuptblPupilTuition writes the key when its reference is
                ' Nothing.
                _pupilPathID = value
                OnPropertyChanged("PupilPathID")
            End If
        End Set
    End Property
    Private _sessionNo As Byte
    ''' <summary>
    ''' Byte, so 0 to 255. A wider value converted in, such as 300, throws OverflowException before
    ''' it reaches this setter.
    ''' </summary>
    <DataMember()>
    Public Property SessionNo() As Byte
        Get
            Return _sessionNo
        End Get
        Set
            ' Object.Equals compares the boxed Byte values by value, so the same number assigned
            ' twice is not a change and records nothing.
            If Not Object.Equals(_sessionNo, value) Then
                ' The value recorded is the one held before this assignment.
                ChangeTracker.RecordOriginalValue("SessionNo", _sessionNo)
                _sessionNo = value
                OnPropertyChanged("SessionNo")
            End If
        End Set
    End Property
    ''' <summary>
    ''' This is a Byte, so 0 to 255, and it follows the same conversion rule as SessionNo.
    ''' </summary>
    Private _sessionMakeUpNo As Byte
    <DataMember()>
    Public Property SessionMakeUpNo() As Byte
        Get
            Return _sessionMakeUpNo
        End Get
        Set
            If Not Object.Equals(_sessionMakeUpNo, value) Then
                ChangeTracker.RecordOriginalValue("SessionMakeUpNo", _sessionMakeUpNo)
                _sessionMakeUpNo = value
                OnPropertyChanged("SessionMakeUpNo")
            End If
        End Set
    End Property
    Private _offset As Int16
    ''' <summary>
    ''' Int16, so -32768 to 32767.
    ''' </summary>
    <DataMember()>
    Public Property Offset() As Int16
        Get
            Return _offset
        End Get
        Set
            If Not Object.Equals(_offset, value) Then
                ChangeTracker.RecordOriginalValue("Offset", _offset)
                _offset = value
                OnPropertyChanged("Offset")
            End If
        End Set
    End Property
    Private _duration As Int16
    <DataMember()>
    Public Property Duration() As Int16
        Get
            Return _duration
        End Get
        Set
            ' Int16, so -32768 to 32767. The setter applies no range or sign check, so a negative
            ' duration is stored as given.
            If Not Object.Equals(_duration, value) Then
                ChangeTracker.RecordOriginalValue("Duration", _duration)
                _duration = value
                OnPropertyChanged("Duration")
            End If
        End Set
    End Property
    ''' <summary>
    ''' This is the foreign key for tblContact. FixuptblContact writes it from the attached
    ''' contact's ContactID.
    ''' </summary>
    Private _contactID As Guid
    <DataMember()>
    Public Property ContactID() As Guid
        Get
            Return _contactID
        End Get
        Set
            If Not Object.Equals(_contactID, value) Then
                ChangeTracker.RecordOriginalValue("ContactID", _contactID)
                If Not IsDeserializing Then
                    ' Example: with tblContact.ContactID equal to C1, assigning C2 clears
                    ' tblContact and removes this record from C1's tblDiaryPupils. While tracking
                    ' is on, it also records that contact as the original reference. ContactID
                    ' then holds C2.
                    If Me.tblContact IsNot Nothing AndAlso Not Object.Equals(Me.tblContact.ContactID, value) Then
                        Me.tblContact = Nothing
                    End If
                End If
                _contactID = value
                OnPropertyChanged("ContactID")
            End If
        End Set
    End Property
    Private _billingStatus As String
    <DataMember()>
    Public Property BillingStatus() As String
        Get
            Return _billingStatus
        End Get
        Set
            ' String comparison is ordinal and case-sensitive. Changing "a" to "A", or Nothing to
            ' an empty string, counts as a change and marks the record Modified.
            If Not Object.Equals(_billingStatus, value) Then
                ChangeTracker.RecordOriginalValue("BillingStatus", _billingStatus)
                _billingStatus = value
                OnPropertyChanged("BillingStatus")
            End If
        End Set
    End Property
    ''' <summary>
    ''' This is free text with no length check, and the same comparison rules as BillingStatus
    ''' apply.
    ''' </summary>
    Private _notes As String
    <DataMember()>
    Public Property Notes() As String
        Get
            Return _notes
        End Get
        Set
            If Not Object.Equals(_notes, value) Then
                ChangeTracker.RecordOriginalValue("Notes", _notes)
                _notes = value
                OnPropertyChanged("Notes")
            End If
        End Set
    End Property
    ''' <summary>
    ''' This is the nullable foreign key for tblRegisterKey, compared against that record's
    ''' RegisterKey.
    ''' </summary>
    Private _registryKey As Guid?
    <DataMember()>
    Public Property RegistryKey() As Guid?
        Get
            Return _registryKey
        End Get
        Set
            ' Object.Equals on Guid? treats two Nothing values as equal, so setting Nothing again
            ' is not a change.
            If Not Object.Equals(_registryKey, value) Then
                ChangeTracker.RecordOriginalValue("RegistryKey", _registryKey)
                If Not IsDeserializing Then
                    ' If the new value is Nothing and an attached register key has a RegisterKey
                    ' value, Object.Equals sees a mismatch and the reference is cleared. Setting
                    ' RegistryKey to Nothing therefore also detaches tblRegisterKey.
                    If Me.tblRegisterKey IsNot Nothing AndAlso Not Object.Equals(Me.tblRegisterKey.RegisterKey, value) Then
                        Me.tblRegisterKey = Nothing
                    End If
                End If
                ' Same re-entry as CoachRouteStop. Clearing a mismatched tblRegisterKey makes its
                ' fixup set RegistryKey to Nothing, and this line then restores the requested
                ' value.
                _registryKey = value
                OnPropertyChanged("RegistryKey")
            End If
        End Set
    End Property
    ''' <summary>
    ''' This nullable value has no reference property, so the setter never clears anything and
    ''' GetParentEntityType returns Nothing for its name.
    ''' </summary>
    Private _pupilBillingPeriod As Guid?
    <DataMember()>
    Public Property PupilBillingPeriod() As Guid?
        Get
            Return _pupilBillingPeriod
        End Get
        Set
            If Not Object.Equals(_pupilBillingPeriod, value) Then
                ChangeTracker.RecordOriginalValue("PupilBillingPeriod", _pupilBillingPeriod)
                _pupilBillingPeriod = value
                OnPropertyChanged("PupilBillingPeriod")
            End If
        End Set
    End Property
    ''' <summary>
    ''' This is plain text with no matching reference, and any string, including Nothing, is stored.
    ''' </summary>
    Private _teachingGroup As String
    <DataMember()>
    Public Property TeachingGroup() As String
        Get
            Return _teachingGroup
        End Get
        Set
            If Not Object.Equals(_teachingGroup, value) Then
                ChangeTracker.RecordOriginalValue("TeachingGroup", _teachingGroup)
                _teachingGroup = value
                OnPropertyChanged("TeachingGroup")
            End If
        End Set
    End Property
    ''' <summary>
    ''' This is the foreign key for tblAssessment. FixuptblAssessment writes it whenever an
    ''' assessment is attached.
    ''' </summary>
    Private _assessment As Guid
    <DataMember()>
    Public Property Assessment() As Guid
        Get
            Return _assessment
        End Get
        Set
            If Not Object.Equals(_assessment, value) Then
                ChangeTracker.RecordOriginalValue("Assessment", _assessment)
                If Not IsDeserializing Then
                    ' Example: with an attached assessment whose Assessment is A1, assigning A2
                    ' clears the reference and removes this record from A1's tblDiaryPupils.
                    ' Assessment then holds A2.
                    If Me.tblAssessment IsNot Nothing AndAlso Not Object.Equals(Me.tblAssessment.Assessment, value) Then
                        Me.tblAssessment = Nothing
                    End If
                End If
                _assessment = value
                OnPropertyChanged("Assessment")
            End If
        End Set
    End Property
    ''' <summary>
    ''' This is the foreign key for tblSubject, checked against tblSubject.Subject in the same way
    ''' as the other keys.
    ''' </summary>
    Private _subject As Guid
    <DataMember()>
    Public Property Subject() As Guid
        Get
            Return _subject
        End Get
        Set
            If Not Object.Equals(_subject, value) Then
                ChangeTracker.RecordOriginalValue("Subject", _subject)
                If Not IsDeserializing Then
                    If Me.tblSubject IsNot Nothing AndAlso Not Object.Equals(Me.tblSubject.Subject, value) Then
                        Me.tblSubject = Nothing
                    End If
                End If
                _subject = value
                OnPropertyChanged("Subject")
            End If
        End Set
    End Property
    ''' <summary>
    ''' This is the foreign key for tblActivityRate, checked against tblActivityRate.ActivityRate.
    ''' </summary>
    Private _activityRate As Guid
    <DataMember()>
    Public Property ActivityRate() As Guid
        Get
            Return _activityRate
        End Get
        Set
            If Not Object.Equals(_activityRate, value) Then
                ChangeTracker.RecordOriginalValue("ActivityRate", _activityRate)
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
    ''' <summary>
    ''' This is the foreign key for tblDebtor, checked against tblDebtor.Debtor.
    ''' </summary>
    Private _debtor As Guid
    <DataMember()>
    Public Property Debtor() As Guid
        Get
            Return _debtor
        End Get
        Set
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
    ''' <summary>
    ''' This is the foreign key for tblRemission, checked against tblRemission.Remission.
    ''' </summary>
    Private _remission As Guid
    <DataMember()>
    Public Property Remission() As Guid
        Get
            Return _remission
        End Get
        Set
            If Not Object.Equals(_remission, value) Then
                ChangeTracker.RecordOriginalValue("Remission", _remission)
                If Not IsDeserializing Then
                    If Me.tblRemission IsNot Nothing AndAlso Not Object.Equals(Me.tblRemission.Remission, value) Then
                        Me.tblRemission = Nothing
                    End If
                End If
                _remission = value
                OnPropertyChanged("Remission")
            End If
        End Set
    End Property
    ''' <summary>
    ''' This is the foreign key for tblSubsidy, checked against tblSubsidy.Subsidy.
    ''' </summary>
    Private _subsidy As Guid
    <DataMember()>
    Public Property Subsidy() As Guid
        Get
            Return _subsidy
        End Get
        Set
            If Not Object.Equals(_subsidy, value) Then
                ChangeTracker.RecordOriginalValue("Subsidy", _subsidy)
                If Not IsDeserializing Then
                    If Me.tblSubsidy IsNot Nothing AndAlso Not Object.Equals(Me.tblSubsidy.Subsidy, value) Then
                        Me.tblSubsidy = Nothing
                    End If
                End If
                _subsidy = value
                OnPropertyChanged("Subsidy")
            End If
        End Set
    End Property
    ''' <summary>
    ''' This is a plain flag with no related record. Assigning the value it already holds is
    ''' ignored.
    ''' </summary>
    Private _unaccompaniedLeaver As Boolean
    <DataMember()>
    Public Property UnaccompaniedLeaver() As Boolean
        Get
            Return _unaccompaniedLeaver
        End Get
        Set
            If Not Object.Equals(_unaccompaniedLeaver, value) Then
                ChangeTracker.RecordOriginalValue("UnaccompaniedLeaver", _unaccompaniedLeaver)
                _unaccompaniedLeaver = value
                OnPropertyChanged("UnaccompaniedLeaver")
            End If
        End Set
    End Property
    ''' <summary>
    ''' This is free text with no related record or length check.
    ''' </summary>
    Private _previousExperience As String
    <DataMember()>
    Public Property PreviousExperience() As String
        Get
            Return _previousExperience
        End Get
        Set
            If Not Object.Equals(_previousExperience, value) Then
                ChangeTracker.RecordOriginalValue("PreviousExperience", _previousExperience)
                _previousExperience = value
                OnPropertyChanged("PreviousExperience")
            End If
        End Set
    End Property
    ''' <summary>
    ''' This is free text with no related record or length check.
    ''' </summary>
    Private _startingLevel As String
    <DataMember()>
    Public Property StartingLevel() As String
        Get
            Return _startingLevel
        End Get
        Set
            If Not Object.Equals(_startingLevel, value) Then
                ChangeTracker.RecordOriginalValue("StartingLevel", _startingLevel)
                _startingLevel = value
                OnPropertyChanged("StartingLevel")
            End If
        End Set
    End Property
    ''' <summary>
    ''' This is a plain flag with no related record, handled like UnaccompaniedLeaver.
    ''' </summary>
    Private _requiresAssessment As Boolean
    <DataMember()>
    Public Property RequiresAssessment() As Boolean
        Get
            Return _requiresAssessment
        End Get
        Set
            If Not Object.Equals(_requiresAssessment, value) Then
                ChangeTracker.RecordOriginalValue("RequiresAssessment", _requiresAssessment)
                _requiresAssessment = value
                OnPropertyChanged("RequiresAssessment")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Like CoachRouteStop this is nullable, but it has no reference property. No reference is
    ''' checked or cleared when it changes, and this class does not keep the two values in step.
    ''' </summary>
    Private _coachRoute As Guid?
    <DataMember()>
    Public Property CoachRoute() As Guid?
        Get
            Return _coachRoute
        End Get
        Set
            If Not Object.Equals(_coachRoute, value) Then
                ChangeTracker.RecordOriginalValue("CoachRoute", _coachRoute)
                _coachRoute = value
                OnPropertyChanged("CoachRoute")
            End If
        End Set
    End Property
    ''' <summary>
    ''' This is the nullable foreign key for tblCoachRouteStop, compared against the stop's
    ''' CoachRouteStop.
    ''' </summary>
    Private _coachRouteStop As Guid?
    <DataMember()>
    Public Property CoachRouteStop() As Guid?
        Get
            Return _coachRouteStop
        End Get
        Set
            If Not Object.Equals(_coachRouteStop, value) Then
                ChangeTracker.RecordOriginalValue("CoachRouteStop", _coachRouteStop)
                If Not IsDeserializing Then
                    ' Example: with stop S1 attached and value S2, the stop is cleared and this
                    ' record leaves S1's tblDiaryPupils. While tracking is on, S1 is also recorded
                    ' as the original reference.
                    If Me.tblCoachRouteStop IsNot Nothing AndAlso Not Object.Equals(Me.tblCoachRouteStop.CoachRouteStop, value) Then
                        Me.tblCoachRouteStop = Nothing
                    End If
                End If
                ' When a stop is attached with a different key, clearing it re-enters this setter
                ' through FixuptblCoachRouteStop, which briefly sets the key to Nothing. This
                ' assignment then writes the requested value, so it must stay after the clearing
                ' step.
                _coachRouteStop = value
                OnPropertyChanged("CoachRouteStop")
            End If
        End Set
    End Property
    ''' <summary>
    ''' This references the parent assessment, and FixuptblAssessment keeps the Assessment key in
    ''' step with it.
    ''' </summary>
    Private _tblAssessment As tblAssessment
    <DataMember()>
    Public Property tblAssessment() As tblAssessment
        Get
            Return _tblAssessment
        End Get
        Set
            ' Reference equality is used. Assigning a different object with the same key still
            ' counts as a change and runs the Fixup, while assigning the same object does nothing.
            If (Not Object.ReferenceEquals(_tblAssessment, value)) Then
                Dim previousValue As tblAssessment = Me._tblAssessment
                ' The field is set before the fixup runs. The fixup then copies the new record's
                ' key into Assessment, and that key setter compares against this new reference, so
                ' it leaves it alone. If the old reference were still in place, the key setter
                ' would clear it.
                Me._tblAssessment = value
                FixuptblAssessment(previousValue)
                ' The event is raised after the Fixup, so handlers already see the key and both
                ' parents' collections updated.
                Me.OnNavigationPropertyChanged("tblAssessment")
            End If
        End Set
    End Property
    ''' <summary>
    ''' This references the coach route stop. Clearing it also sets CoachRouteStop to Nothing
    ''' through its Fixup.
    ''' </summary>
    Private _tblCoachRouteStop As tblCoachRouteStop
    <DataMember()>
    Public Property tblCoachRouteStop() As tblCoachRouteStop
        Get
            Return _tblCoachRouteStop
        End Get
        Set
            If (Not Object.ReferenceEquals(_tblCoachRouteStop, value)) Then
                Dim previousValue As tblCoachRouteStop = Me._tblCoachRouteStop
                Me._tblCoachRouteStop = value
                ' FixuptblCoachRouteStop is called without skipKeys, so the default False applies
                ' and a Nothing reference clears the key.
                FixuptblCoachRouteStop(previousValue)
                Me.OnNavigationPropertyChanged("tblCoachRouteStop")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Clearing this reference leaves DiaryActivityID at its last value, since
    ''' FixuptblDiaryActivity writes the key only when a parent is attached.
    ''' </summary>
    Private _tblDiaryActivity As tblDiaryActivity
    <DataMember()>
    Public Property tblDiaryActivity() As tblDiaryActivity
        Get
            Return _tblDiaryActivity
        End Get
        Set
            If (Not Object.ReferenceEquals(_tblDiaryActivity, value)) Then
                Dim previousValue As tblDiaryActivity = Me._tblDiaryActivity
                Me._tblDiaryActivity = value
                FixuptblDiaryActivity(previousValue)
                Me.OnNavigationPropertyChanged("tblDiaryActivity")
            End If
        End Set
    End Property
    ''' <summary>
    ''' This references the pupil path. It shares PupilPathID with tblPupilTuition, so changing
    ''' either reference can affect the other.
    ''' </summary>
    Private _tblPupilPath As tblPupilPath
    <DataMember()>
    Public Property tblPupilPath() As tblPupilPath
        Get
            Return _tblPupilPath
        End Get
        Set
            If (Not Object.ReferenceEquals(_tblPupilPath, value)) Then
                Dim previousValue As tblPupilPath = Me._tblPupilPath
                Me._tblPupilPath = value
                FixuptblPupilPath(previousValue)
                Me.OnNavigationPropertyChanged("tblPupilPath")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Attaching a tuition writes its PupilTuitionID into PupilPathID. That write can drop
    ''' tblPupilPath if its PupilPathID differs.
    ''' </summary>
    Private _tblPupilTuition As tblPupilTuition
    <DataMember()>
    Public Property tblPupilTuition() As tblPupilTuition
        Get
            Return _tblPupilTuition
        End Get
        Set
            If (Not Object.ReferenceEquals(_tblPupilTuition, value)) Then
                Dim previousValue As tblPupilTuition = Me._tblPupilTuition
                Me._tblPupilTuition = value
                FixuptblPupilTuition(previousValue)
                Me.OnNavigationPropertyChanged("tblPupilTuition")
            End If
        End Set
    End Property
    ''' <summary>
    ''' This references the register key record. FixuptblRegisterKey keeps RegistryKey in step with
    ''' it, including clearing the key when the reference is cleared.
    ''' </summary>
    Private _tblRegisterKey As tblRegisterKey
    <DataMember()>
    Public Property tblRegisterKey() As tblRegisterKey
        Get
            Return _tblRegisterKey
        End Get
        Set
            If (Not Object.ReferenceEquals(_tblRegisterKey, value)) Then
                Dim previousValue As tblRegisterKey = Me._tblRegisterKey
                Me._tblRegisterKey = value
                FixuptblRegisterKey(previousValue)
                Me.OnNavigationPropertyChanged("tblRegisterKey")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Clearing this reference leaves Subsidy at its last value.
    ''' </summary>
    Private _tblSubsidy As tblSubsidy
    <DataMember()>
    Public Property tblSubsidy() As tblSubsidy
        Get
            Return _tblSubsidy
        End Get
        Set
            If (Not Object.ReferenceEquals(_tblSubsidy, value)) Then
                Dim previousValue As tblSubsidy = Me._tblSubsidy
                Me._tblSubsidy = value
                FixuptblSubsidy(previousValue)
                Me.OnNavigationPropertyChanged("tblSubsidy")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Clearing this reference leaves ActivityRate at its last value.
    ''' </summary>
    Private _tblActivityRate As tblActivityRate
    <DataMember()>
    Public Property tblActivityRate() As tblActivityRate
        Get
            Return _tblActivityRate
        End Get
        Set
            If (Not Object.ReferenceEquals(_tblActivityRate, value)) Then
                Dim previousValue As tblActivityRate = Me._tblActivityRate
                Me._tblActivityRate = value
                FixuptblActivityRate(previousValue)
                Me.OnNavigationPropertyChanged("tblActivityRate")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Clearing this reference leaves ContactID at its last value.
    ''' </summary>
    Private _tblContact As tblContact
    <DataMember()>
    Public Property tblContact() As tblContact
        Get
            Return _tblContact
        End Get
        Set
            If (Not Object.ReferenceEquals(_tblContact, value)) Then
                Dim previousValue As tblContact = Me._tblContact
                Me._tblContact = value
                FixuptblContact(previousValue)
                Me.OnNavigationPropertyChanged("tblContact")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Clearing this reference leaves Debtor at its last value.
    ''' </summary>
    Private _tblDebtor As tblDebtor
    <DataMember()>
    Public Property tblDebtor() As tblDebtor
        Get
            Return _tblDebtor
        End Get
        Set
            If (Not Object.ReferenceEquals(_tblDebtor, value)) Then
                Dim previousValue As tblDebtor = Me._tblDebtor
                Me._tblDebtor = value
                FixuptblDebtor(previousValue)
                Me.OnNavigationPropertyChanged("tblDebtor")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Clearing this reference leaves Remission at its last value.
    ''' </summary>
    Private _tblRemission As tblRemission
    <DataMember()>
    Public Property tblRemission() As tblRemission
        Get
            Return _tblRemission
        End Get
        Set
            If (Not Object.ReferenceEquals(_tblRemission, value)) Then
                Dim previousValue As tblRemission = Me._tblRemission
                Me._tblRemission = value
                FixuptblRemission(previousValue)
                Me.OnNavigationPropertyChanged("tblRemission")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Clearing this reference leaves Subject at its last value.
    ''' </summary>
    Private _tblSubject As tblSubject
    <DataMember()>
    Public Property tblSubject() As tblSubject
        Get
            Return _tblSubject
        End Get
        Set
            If (Not Object.ReferenceEquals(_tblSubject, value)) Then
                Dim previousValue As tblSubject = Me._tblSubject
                Me._tblSubject = value
                FixuptblSubject(previousValue)
                Me.OnNavigationPropertyChanged("tblSubject")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Setters call this only after a real change. The method is Overridable, so an override that
    ''' skips the base call would stop both the state change and the event.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanged(propertyName As String)
        ' Added and Deleted keep their state on an edit. Every other state becomes Modified.
        ' Navigation changes do not call this, so state changes only when a key or scalar value
        ' actually differs.
        If (Me.ChangeTracker.State <> ObjectState.Added AndAlso Me.ChangeTracker.State <> ObjectState.Deleted) Then
            ' Example: Unchanged becomes Modified, a Modified record stays Modified, and Added and
            ' Deleted records keep their state.
            Me.ChangeTracker.State = ObjectState.Modified
        End If
        ' RaiseEvent does nothing when no handler is attached, so no check for listeners is
        ' needed. Raising after the state change lets handlers read the new state.
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub
    ''' <summary>
    ''' Navigation changes only notify listeners. Any state change comes from the key setter that
    ''' the fixup calls.
    ''' </summary>
    Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub
    ''' <summary>
    ''' The event is private but implements INotifyPropertyChanged.PropertyChanged, so listeners
    ''' must subscribe through the interface.
    ''' </summary>
    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    ''' <summary>
    ''' NonSerialized leaves the field out of binary serialization. The data contract carries the
    ''' tracker through the ChangeTracker property instead.
    ''' </summary>
    <NonSerialized> Private _changeTracker As ObjectChangeTracker
    ''' <summary>
    ''' As a data member, the tracker travels with the record. Serializing a record that has no
    ''' tracker yet reads this getter and so creates one.
    ''' </summary>
    <DataMember()>
    Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
        Get
            ' The tracker is created on first read, and the delete handler is wired at that point.
            ' Any code that reads ChangeTracker gets a working tracker.
            If _changeTracker Is Nothing Then
                _changeTracker = New ObjectChangeTracker()
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            Return _changeTracker
        End Get
        Set
            ' The handler is unhooked from the old tracker before swapping, so a replaced tracker
            ' no longer clears this record's references when it moves to Deleted.
            If _changeTracker IsNot Nothing Then
                RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            ' Value may be Nothing. The next read of ChangeTracker then builds a fresh tracker and
            ' wires the handler again.
            _changeTracker = Value
            If _changeTracker IsNot Nothing Then
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
        End Set
    End Property
    ''' <summary>
    ''' Moving to Deleted clears every reference. Through the fixups, that removes this record from
    ''' each related record's tblDiaryPupils.
    ''' </summary>
    Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
        ' Any new state other than Deleted is ignored here.
        If (e.NewState = ObjectState.Deleted) Then
            ' Each cleared reference runs its Fixup, which checks ChangeTrackingEnabled and, when
            ' it is on, records the reference it held while the state is changing.
            ClearNavigationProperties()
        End If
    End Sub
    Private _isDeserializing As Boolean
    ''' <summary>
    ''' The getter is Protected and the setter Private, so subclasses can read the flag but only the
    ''' two serialization callbacks in this class change it.
    ''' </summary>
    Protected Property IsDeserializing() As Boolean
        Get
            Return _isDeserializing
        End Get
        Private Set(value As Boolean)
            Me._isDeserializing = value
        End Set
    End Property
    ''' <summary>
    ''' Suspends the reference clearing in the key setters and all fixup work until the object graph
    ''' is complete.
    ''' </summary>
    <OnDeserializing()>
    Public Sub OnDeserializingMethod(context As StreamingContext)
        ' This runs before any data member is assigned, so key setters skip their reference checks
        ' and every Fixup returns at once.
        Me.IsDeserializing = True
    End Sub
    ''' <summary>
    ''' Tracking is switched on after every deserialization, including the round trip in Clone, so a
    ''' received or cloned record records edits straight away.
    ''' </summary>
    <OnDeserialized()>
    Public Sub OnDeserializedMethod(context As StreamingContext)
        ' The flag is cleared before tracking is enabled. No Fixup is run again for references
        ' assigned while it was set.
        Me.IsDeserializing = False
        ' Reading ChangeTracker here creates a tracker if none arrived in the data.
        Me.ChangeTracker.ChangeTrackingEnabled = True
    End Sub
    ''' <summary>
    ''' Overridable. Each assignment runs the matching fixup, so links are removed from both ends
    ''' and recorded while tracking is on.
    ''' </summary>
    Protected Overridable Sub ClearNavigationProperties()
        ' After this runs, this record is in no related record's tblDiaryPupils. Each Fixup with
        ' tracking on records the reference it held.
        Me.tblAssessment = Nothing
        Me.tblCoachRouteStop = Nothing
        Me.tblDiaryActivity = Nothing
        Me.tblPupilPath = Nothing
        Me.tblPupilTuition = Nothing
        Me.tblRegisterKey = Nothing
        Me.tblSubsidy = Nothing
        Me.tblActivityRate = Nothing
        Me.tblContact = Nothing
        Me.tblDebtor = Nothing
        Me.tblRemission = Nothing
        Me.tblSubject = Nothing
    End Sub
    Private Sub FixuptblAssessment(previousValue As tblAssessment)
        ' During deserialization both ends of each relationship arrive separately and in no set
        ' order, so nothing is mirrored or recorded until OnDeserializedMethod has run.
        If Me.IsDeserializing Then
            Return
        End If
        ' This keeps the other side's collection in step. The record leaves the old parent's
        ' tblDiaryPupils and joins the new one's, and Contains stops it being added twice.
        If (previousValue IsNot Nothing AndAlso previousValue.tblDiaryPupils.Contains(Me)) Then
            previousValue.tblDiaryPupils.Remove(Me)
        End If
        ' Assessment is a non-nullable Guid, so when the reference is cleared the key keeps its
        ' last value. Only the nullable keys, CoachRouteStop and RegistryKey, are cleared along
        ' with their reference.
        If (Me.tblAssessment IsNot Nothing) Then
            If (Not Me.tblAssessment.tblDiaryPupils.Contains(Me)) Then
                Me.tblAssessment.tblDiaryPupils.Add(Me)
            End If
            Me.Assessment = Me.tblAssessment.Assessment
        End If
        If (Me.ChangeTracker.ChangeTrackingEnabled) Then
            ' If the reference has gone back to the one recorded as original, the entry is dropped
            ' so the relationship no longer counts as changed. Otherwise the earlier reference is
            ' recorded. For example, A to B to A leaves no entry.
            If (Me.ChangeTracker.OriginalValues.ContainsKey("tblAssessment") AndAlso Me.ChangeTracker.OriginalValues("tblAssessment") Is Me.tblAssessment) Then
                Me.ChangeTracker.OriginalValues.Remove("tblAssessment")
            Else
                Me.ChangeTracker.RecordOriginalValue("tblAssessment", previousValue)
            End If
            ' A related record attached while tracking is on gets StartTracking if its own
            ' tracking is off, so both ends of the link are tracked.
            If (Me.tblAssessment IsNot Nothing AndAlso Not Me.tblAssessment.ChangeTracker.ChangeTrackingEnabled) Then
                Me.tblAssessment.StartTracking()
            End If
        End If
    End Sub
    ''' <summary>
    ''' With skipKeys True, clearing the reference leaves CoachRouteStop unchanged; the default
    ''' False sets it to Nothing.
    ''' </summary>
    Private Sub FixuptblCoachRouteStop(previousValue As tblCoachRouteStop, Optional skipKeys As Boolean = False)
        If Me.IsDeserializing Then
            Return
        End If
        If (previousValue IsNot Nothing AndAlso previousValue.tblDiaryPupils.Contains(Me)) Then
            previousValue.tblDiaryPupils.Remove(Me)
        End If
        If (Me.tblCoachRouteStop IsNot Nothing) Then
            If (Not Me.tblCoachRouteStop.tblDiaryPupils.Contains(Me)) Then
                Me.tblCoachRouteStop.tblDiaryPupils.Add(Me)
            End If
            ' This re-enters the CoachRouteStop setter. Because the new stop's key equals the
            ' value, the setter keeps the reference, and an unchanged key records and raises
            ' nothing.
            Me.CoachRouteStop = Me.tblCoachRouteStop.CoachRouteStop
        ElseIf (Not skipKeys) Then
            ' This re-enters the CoachRouteStop setter with Nothing, which records the old key and
            ' marks the record Modified unless it is Added or Deleted. With no stop attached, the
            ' setter has nothing further to clear.
            Me.CoachRouteStop = Nothing
        End If
        If (Me.ChangeTracker.ChangeTrackingEnabled) Then
            ' The check uses Is, so only the same object counts as a return to the original.
            ' Another object with the same key does not.
            If (Me.ChangeTracker.OriginalValues.ContainsKey("tblCoachRouteStop") AndAlso Me.ChangeTracker.OriginalValues("tblCoachRouteStop") Is Me.tblCoachRouteStop) Then
                Me.ChangeTracker.OriginalValues.Remove("tblCoachRouteStop")
            Else
                ' previousValue can be Nothing, as when a stop is attached to a record that had
                ' none.
                Me.ChangeTracker.RecordOriginalValue("tblCoachRouteStop", previousValue)
            End If
            If (Me.tblCoachRouteStop IsNot Nothing AndAlso Not Me.tblCoachRouteStop.ChangeTracker.ChangeTrackingEnabled) Then
                ' StartTracking is called only on a stop that is not tracking yet, so a stop that
                ' already tracks is left as it is.
                Me.tblCoachRouteStop.StartTracking()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Unlike FixuptblCoachRouteStop, this has no skipKeys parameter and no else branch, so
    ''' detaching a diary activity never writes DiaryActivityID.
    ''' </summary>
    Private Sub FixuptblDiaryActivity(previousValue As tblDiaryActivity)
        If Me.IsDeserializing Then
            Return
        End If
        If (previousValue IsNot Nothing AndAlso previousValue.tblDiaryPupils.Contains(Me)) Then
            previousValue.tblDiaryPupils.Remove(Me)
        End If
        If (Me.tblDiaryActivity IsNot Nothing) Then
            If (Not Me.tblDiaryActivity.tblDiaryPupils.Contains(Me)) Then
                Me.tblDiaryActivity.tblDiaryPupils.Add(Me)
            End If
            ' This re-enters the DiaryActivityID setter. The setter finds the attached activity's
            ' key equal to the value and keeps the reference.
            Me.DiaryActivityID = Me.tblDiaryActivity.DiaryActivityID
        End If
        If (Me.ChangeTracker.ChangeTrackingEnabled) Then
            If (Me.ChangeTracker.OriginalValues.ContainsKey("tblDiaryActivity") AndAlso Me.ChangeTracker.OriginalValues("tblDiaryActivity") Is Me.tblDiaryActivity) Then
                Me.ChangeTracker.OriginalValues.Remove("tblDiaryActivity")
            Else
                Me.ChangeTracker.RecordOriginalValue("tblDiaryActivity", previousValue)
            End If
            If (Me.tblDiaryActivity IsNot Nothing AndAlso Not Me.tblDiaryActivity.ChangeTracker.ChangeTrackingEnabled) Then
                Me.tblDiaryActivity.StartTracking()
            End If
        End If
    End Sub
    ''' <summary>
    ''' This follows the same steps as FixuptblDiaryActivity, for the pupil path link.
    ''' </summary>
    Private Sub FixuptblPupilPath(previousValue As tblPupilPath)
        If Me.IsDeserializing Then
            Return
        End If
        If (previousValue IsNot Nothing AndAlso previousValue.tblDiaryPupils.Contains(Me)) Then
            previousValue.tblDiaryPupils.Remove(Me)
        End If
        If (Me.tblPupilPath IsNot Nothing) Then
            If (Not Me.tblPupilPath.tblDiaryPupils.Contains(Me)) Then
                Me.tblPupilPath.tblDiaryPupils.Add(Me)
            End If
            ' PupilPathID's setter also compares the value with tblPupilTuition.PupilTuitionID, so
            ' attaching a path can detach a tuition whose PupilTuitionID differs.
            Me.PupilPathID = Me.tblPupilPath.PupilPathID
        End If
        If (Me.ChangeTracker.ChangeTrackingEnabled) Then
            If (Me.ChangeTracker.OriginalValues.ContainsKey("tblPupilPath") AndAlso Me.ChangeTracker.OriginalValues("tblPupilPath") Is Me.tblPupilPath) Then
                Me.ChangeTracker.OriginalValues.Remove("tblPupilPath")
            Else
                Me.ChangeTracker.RecordOriginalValue("tblPupilPath", previousValue)
            End If
            If (Me.tblPupilPath IsNot Nothing AndAlso Not Me.tblPupilPath.ChangeTracker.ChangeTrackingEnabled) Then
                Me.tblPupilPath.StartTracking()
            End If
        End If
    End Sub
    ''' <summary>
    ''' The collection kept in step here is the tuition's own tblDiaryPupils, separate from the
    ''' path's.
    ''' </summary>
    Private Sub FixuptblPupilTuition(previousValue As tblPupilTuition)
        If Me.IsDeserializing Then
            Return
        End If
        If (previousValue IsNot Nothing AndAlso previousValue.tblDiaryPupils.Contains(Me)) Then
            previousValue.tblDiaryPupils.Remove(Me)
        End If
        If (Me.tblPupilTuition IsNot Nothing) Then
            If (Not Me.tblPupilTuition.tblDiaryPupils.Contains(Me)) Then
                Me.tblPupilTuition.tblDiaryPupils.Add(Me)
            End If
            ' This assigns PupilPathID, and PupilPathID's setter checks tblPupilPath, not
            ' tblPupilTuition, so the reference just set is left in place.
            Me.PupilPathID = Me.tblPupilTuition.PupilTuitionID
        End If
        If (Me.ChangeTracker.ChangeTrackingEnabled) Then
            If (Me.ChangeTracker.OriginalValues.ContainsKey("tblPupilTuition") AndAlso Me.ChangeTracker.OriginalValues("tblPupilTuition") Is Me.tblPupilTuition) Then
                Me.ChangeTracker.OriginalValues.Remove("tblPupilTuition")
            Else
                ' The reference is tracked under the name "tblPupilTuition", apart from the
                ' original value recorded for PupilPathID.
                Me.ChangeTracker.RecordOriginalValue("tblPupilTuition", previousValue)
            End If
            If (Me.tblPupilTuition IsNot Nothing AndAlso Not Me.tblPupilTuition.ChangeTracker.ChangeTrackingEnabled) Then
                Me.tblPupilTuition.StartTracking()
            End If
        End If
    End Sub
    ''' <summary>
    ''' skipKeys plays the same part as in FixuptblCoachRouteStop, here for RegistryKey.
    ''' </summary>
    Private Sub FixuptblRegisterKey(previousValue As tblRegisterKey, Optional skipKeys As Boolean = False)
        If Me.IsDeserializing Then
            Return
        End If
        If (previousValue IsNot Nothing AndAlso previousValue.tblDiaryPupils.Contains(Me)) Then
            previousValue.tblDiaryPupils.Remove(Me)
        End If
        If (Me.tblRegisterKey IsNot Nothing) Then
            If (Not Me.tblRegisterKey.tblDiaryPupils.Contains(Me)) Then
                Me.tblRegisterKey.tblDiaryPupils.Add(Me)
            End If
            ' The key is read from the parent's RegisterKey and written to RegistryKey, whose
            ' setter then finds them equal and keeps the reference.
            Me.RegistryKey = Me.tblRegisterKey.RegisterKey
        ElseIf (Not skipKeys) Then
            ' This re-enters the RegistryKey setter with Nothing, which records the old key and
            ' marks the record Modified unless it is Added or Deleted.
            Me.RegistryKey = Nothing
        End If
        If (Me.ChangeTracker.ChangeTrackingEnabled) Then
            If (Me.ChangeTracker.OriginalValues.ContainsKey("tblRegisterKey") AndAlso Me.ChangeTracker.OriginalValues("tblRegisterKey") Is Me.tblRegisterKey) Then
                Me.ChangeTracker.OriginalValues.Remove("tblRegisterKey")
            Else
                Me.ChangeTracker.RecordOriginalValue("tblRegisterKey", previousValue)
            End If
            If (Me.tblRegisterKey IsNot Nothing AndAlso Not Me.tblRegisterKey.ChangeTracker.ChangeTrackingEnabled) Then
                Me.tblRegisterKey.StartTracking()
            End If
        End If
    End Sub
    ''' <summary>
    ''' This follows the same steps as FixuptblAssessment, for the subsidy link.
    ''' </summary>
    Private Sub FixuptblSubsidy(previousValue As tblSubsidy)
        If Me.IsDeserializing Then
            Return
        End If
        If (previousValue IsNot Nothing AndAlso previousValue.tblDiaryPupils.Contains(Me)) Then
            previousValue.tblDiaryPupils.Remove(Me)
        End If
        If (Me.tblSubsidy IsNot Nothing) Then
            If (Not Me.tblSubsidy.tblDiaryPupils.Contains(Me)) Then
                Me.tblSubsidy.tblDiaryPupils.Add(Me)
            End If
            ' This re-enters the Subsidy setter, which keeps the attached subsidy because its key
            ' now matches.
            Me.Subsidy = Me.tblSubsidy.Subsidy
        End If
        If (Me.ChangeTracker.ChangeTrackingEnabled) Then
            If (Me.ChangeTracker.OriginalValues.ContainsKey("tblSubsidy") AndAlso Me.ChangeTracker.OriginalValues("tblSubsidy") Is Me.tblSubsidy) Then
                Me.ChangeTracker.OriginalValues.Remove("tblSubsidy")
            Else
                Me.ChangeTracker.RecordOriginalValue("tblSubsidy", previousValue)
            End If
            If (Me.tblSubsidy IsNot Nothing AndAlso Not Me.tblSubsidy.ChangeTracker.ChangeTrackingEnabled) Then
                Me.tblSubsidy.StartTracking()
            End If
        End If
    End Sub
    ''' <summary>
    ''' This follows the same steps as FixuptblAssessment, for the activity rate link.
    ''' </summary>
    Private Sub FixuptblActivityRate(previousValue As tblActivityRate)
        If Me.IsDeserializing Then
            Return
        End If
        If (previousValue IsNot Nothing AndAlso previousValue.tblDiaryPupils.Contains(Me)) Then
            previousValue.tblDiaryPupils.Remove(Me)
        End If
        If (Me.tblActivityRate IsNot Nothing) Then
            If (Not Me.tblActivityRate.tblDiaryPupils.Contains(Me)) Then
                Me.tblActivityRate.tblDiaryPupils.Add(Me)
            End If
            ' This re-enters the ActivityRate setter, which keeps the attached rate because its
            ' key now matches.
            Me.ActivityRate = Me.tblActivityRate.ActivityRate
        End If
        If (Me.ChangeTracker.ChangeTrackingEnabled) Then
            If (Me.ChangeTracker.OriginalValues.ContainsKey("tblActivityRate") AndAlso Me.ChangeTracker.OriginalValues("tblActivityRate") Is Me.tblActivityRate) Then
                Me.ChangeTracker.OriginalValues.Remove("tblActivityRate")
            Else
                Me.ChangeTracker.RecordOriginalValue("tblActivityRate", previousValue)
            End If
            If (Me.tblActivityRate IsNot Nothing AndAlso Not Me.tblActivityRate.ChangeTracker.ChangeTrackingEnabled) Then
                Me.tblActivityRate.StartTracking()
            End If
        End If
    End Sub
    ''' <summary>
    ''' This follows the same steps as FixuptblAssessment, for the contact link.
    ''' </summary>
    Private Sub FixuptblContact(previousValue As tblContact)
        If Me.IsDeserializing Then
            Return
        End If
        If (previousValue IsNot Nothing AndAlso previousValue.tblDiaryPupils.Contains(Me)) Then
            previousValue.tblDiaryPupils.Remove(Me)
        End If
        If (Me.tblContact IsNot Nothing) Then
            If (Not Me.tblContact.tblDiaryPupils.Contains(Me)) Then
                Me.tblContact.tblDiaryPupils.Add(Me)
            End If
            ' This re-enters the ContactID setter, which keeps the attached contact because its
            ' key now matches.
            Me.ContactID = Me.tblContact.ContactID
        End If
        If (Me.ChangeTracker.ChangeTrackingEnabled) Then
            If (Me.ChangeTracker.OriginalValues.ContainsKey("tblContact") AndAlso Me.ChangeTracker.OriginalValues("tblContact") Is Me.tblContact) Then
                Me.ChangeTracker.OriginalValues.Remove("tblContact")
            Else
                Me.ChangeTracker.RecordOriginalValue("tblContact", previousValue)
            End If
            If (Me.tblContact IsNot Nothing AndAlso Not Me.tblContact.ChangeTracker.ChangeTrackingEnabled) Then
                Me.tblContact.StartTracking()
            End If
        End If
    End Sub
    ''' <summary>
    ''' This follows the same steps as FixuptblAssessment, for the debtor link.
    ''' </summary>
    Private Sub FixuptblDebtor(previousValue As tblDebtor)
        If Me.IsDeserializing Then
            Return
        End If
        If (previousValue IsNot Nothing AndAlso previousValue.tblDiaryPupils.Contains(Me)) Then
            previousValue.tblDiaryPupils.Remove(Me)
        End If
        If (Me.tblDebtor IsNot Nothing) Then
            If (Not Me.tblDebtor.tblDiaryPupils.Contains(Me)) Then
                Me.tblDebtor.tblDiaryPupils.Add(Me)
            End If
            ' This re-enters the Debtor setter, which keeps the attached debtor because its key
            ' now matches.
            Me.Debtor = Me.tblDebtor.Debtor
        End If
        If (Me.ChangeTracker.ChangeTrackingEnabled) Then
            If (Me.ChangeTracker.OriginalValues.ContainsKey("tblDebtor") AndAlso Me.ChangeTracker.OriginalValues("tblDebtor") Is Me.tblDebtor) Then
                Me.ChangeTracker.OriginalValues.Remove("tblDebtor")
            Else
                Me.ChangeTracker.RecordOriginalValue("tblDebtor", previousValue)
            End If
            If (Me.tblDebtor IsNot Nothing AndAlso Not Me.tblDebtor.ChangeTracker.ChangeTrackingEnabled) Then
                Me.tblDebtor.StartTracking()
            End If
        End If
    End Sub
    ''' <summary>
    ''' This follows the same steps as FixuptblAssessment, for the remission link.
    ''' </summary>
    Private Sub FixuptblRemission(previousValue As tblRemission)
        If Me.IsDeserializing Then
            Return
        End If
        If (previousValue IsNot Nothing AndAlso previousValue.tblDiaryPupils.Contains(Me)) Then
            previousValue.tblDiaryPupils.Remove(Me)
        End If
        If (Me.tblRemission IsNot Nothing) Then
            If (Not Me.tblRemission.tblDiaryPupils.Contains(Me)) Then
                Me.tblRemission.tblDiaryPupils.Add(Me)
            End If
            ' This re-enters the Remission setter, which keeps the attached remission because its
            ' key now matches.
            Me.Remission = Me.tblRemission.Remission
        End If
        If (Me.ChangeTracker.ChangeTrackingEnabled) Then
            If (Me.ChangeTracker.OriginalValues.ContainsKey("tblRemission") AndAlso Me.ChangeTracker.OriginalValues("tblRemission") Is Me.tblRemission) Then
                Me.ChangeTracker.OriginalValues.Remove("tblRemission")
            Else
                Me.ChangeTracker.RecordOriginalValue("tblRemission", previousValue)
            End If
            If (Me.tblRemission IsNot Nothing AndAlso Not Me.tblRemission.ChangeTracker.ChangeTrackingEnabled) Then
                Me.tblRemission.StartTracking()
            End If
        End If
    End Sub
    ''' <summary>
    ''' This follows the same steps as FixuptblAssessment, for the subject link.
    ''' </summary>
    Private Sub FixuptblSubject(previousValue As tblSubject)
        If Me.IsDeserializing Then
            Return
        End If
        If (previousValue IsNot Nothing AndAlso previousValue.tblDiaryPupils.Contains(Me)) Then
            previousValue.tblDiaryPupils.Remove(Me)
        End If
        If (Me.tblSubject IsNot Nothing) Then
            If (Not Me.tblSubject.tblDiaryPupils.Contains(Me)) Then
                Me.tblSubject.tblDiaryPupils.Add(Me)
            End If
            ' This re-enters the Subject setter, which keeps the attached subject because its key
            ' now matches.
            Me.Subject = Me.tblSubject.Subject
        End If
        If (Me.ChangeTracker.ChangeTrackingEnabled) Then
            If (Me.ChangeTracker.OriginalValues.ContainsKey("tblSubject") AndAlso Me.ChangeTracker.OriginalValues("tblSubject") Is Me.tblSubject) Then
                Me.ChangeTracker.OriginalValues.Remove("tblSubject")
            Else
                Me.ChangeTracker.RecordOriginalValue("tblSubject", previousValue)
            End If
            If (Me.tblSubject IsNot Nothing AndAlso Not Me.tblSubject.ChangeTracker.ChangeTrackingEnabled) Then
                ' As in the other Fixups, this runs only while this record's own tracking is on,
                ' so an untracked record never starts tracking a related one.
                Me.tblSubject.StartTracking()
            End If
        End If
    End Sub
End Class
End Namespace
