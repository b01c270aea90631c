' Holds one waiting-list entry as a self-tracking entity. The entry ties a pupil, group, payer,
' teacher, subject, rates and payment details together, and it round-trips through data contract
' serialization. Scalar setters hand the old value to the ObjectChangeTracker, mark the entity
' Modified and raise PropertyChanged; foreign-key setters also drop a loaded related object whose
' key no longer matches. Navigation setters run a Fixup method that moves this entry between the
' related objects' tblGroupWaitingLists collections, copies the related key into the scalar and
' records the old reference. An IsDeserializing flag, set by the serialization callbacks,
' suppresses all of that while a graph is read, and tracking is switched on once reading ends.
Imports System
Imports System.ComponentModel
Imports System.IO
Imports System.Runtime.Serialization
Imports System.Runtime.Serialization.Formatters.Binary
Imports Newtonsoft.Json

Namespace Models
''' <summary>
''' IsReference:=True makes the data contract serializer write each object once and refer back to
''' it, so an object reached twice comes back as one shared instance and loops through related
''' objects do not fail. The KnownType list names every navigation type, so those objects are
''' accepted in the graph that Clone serializes. Serializable covers the binary formatter path,
''' which skips the NonSerialized tracker field.
''' </summary>
<Serializable>
<DataContract(IsReference:=True)>
<KnownType(GetType(tblActivityRate))>
<KnownType(GetType(tblBillingType))>
<KnownType(GetType(tblGroup))>
<KnownType(GetType(tblGroupMember))>
<KnownType(GetType(tblPayslip))>
<KnownType(GetType(tblResourceGroup))>
<KnownType(GetType(tblTeacher))>
<KnownType(GetType(tblPupil))>
<KnownType(GetType(tblDebtor))>
<KnownType(GetType(tblRemission))>
<KnownType(GetType(tblSubject))>
<KnownType(GetType(tblOnlineApplicationLine))>
Public Class tblGroupWaitingList
    Implements IObjectWithChangeTracker
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' Every assignment goes through the property setter rather than the field, so each one is
    ''' first compared with the field's default. Guid.Empty, Nothing and 0 already equal their
    ''' defaults and do nothing. Notes = "" differs from the Nothing default, so it does call
    ''' RecordOriginalValue and OnPropertyChanged. The data contract serializer does not run this
    ''' constructor, so a deserialized or cloned entry keeps its stored key instead of getting a
    ''' fresh Guid.
    ''' </summary>
    Sub New()
        Me.GroupWaitingListID = System.Guid.NewGuid()
        Me.PupilID = System.Guid.Empty
        Me.Debtor = System.Guid.Empty
        Me.TeacherID = Nothing
        Me.Subject = System.Guid.Empty
        ' Now.Date is today at local midnight, so both dates start with no time part; StartDate is
        ' nullable and gets a value here rather than Nothing.
        Me.ApplicationDate = Now.Date
        Me.StartDate = Now.Date
        Me.Remission = Nothing
        Me.GroupMemberID = Nothing
        Me.ActivityRate = System.Guid.Empty
        Me.Notes = ""
        Me.PaymentType = 0
        Me.ChequeNo = ""
        Me.PaymentNotes = ""
        Me.PaidWithApplication = 0
        Me.BillingType = System.Guid.Empty
        Me.GroupID = System.Guid.Empty
        Me.ResourceSource = ""
        Me.PayslipLineNo = 0
        Me.PayslipTransID = Nothing
        Me.ResourceGroup = Nothing
    End Sub

    ''' <summary>
    ''' PupilFirstName, PupilLastName and PayerName are plain auto-properties. They are serialized,
    ''' but they bypass change tracking, raise no PropertyChanged and are absent from
    ''' GetDataboundProperties, so setting them never marks the entry Modified.
    ''' </summary>
    <DataMember()>
    Property PupilFirstName As String

    <DataMember()>
    Property PupilLastName As String

    <DataMember()>
    Property PayerName As String

    ''' <summary>
    ''' Returns the backing field directly, so reading the key has no side effects; it is the same
    ''' Guid that GroupWaitingListID exposes.
    ''' </summary>
    Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
        Return _groupWaitingListID
    End Function

    ''' <summary>
    ''' Returns a fixed text that is the same for every instance; identity comes from EntityKey, not
    ''' from this.
    ''' </summary>
    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        Return "Group Waiting List"
    End Function

    ''' <summary>
    ''' Builds a new list on each call, so a caller may change the result without affecting later
    ''' calls. It holds 21 names: every change-tracked scalar except the key GroupWaitingListID, and
    ''' none of the navigation properties or the three name properties.
    ''' </summary>
    Public Function GetDataboundProperties() As System.Collections.Generic.List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        Dim properties As New List(Of String)

        properties.Add("PupilID")
        properties.Add("GroupID")
        properties.Add("ResourceSource")
        properties.Add("ApplicationDate")
        properties.Add("StartDate")
        properties.Add("Notes")
        properties.Add("PaymentType")
        properties.Add("ChequeNo")
        properties.Add("PaymentNotes")
        properties.Add("PaidWithApplication")
        properties.Add("PayslipTransID")
        properties.Add("PayslipLineNo")
        properties.Add("Debtor")
        properties.Add("TeacherID")
        properties.Add("Subject")
        properties.Add("Remission")
        properties.Add("GroupMemberID")
        properties.Add("ActivityRate")
        properties.Add("BillingType")
        properties.Add("ResourceGroup")
        properties.Add("OnlineApplicationLineID")

        Return properties
    End Function

    ''' <summary>
    ''' Maps a foreign-key property name to the entity type it points at, using the same pairs as
    ''' the navigation properties below; for example "TeacherID" gives tblTeacher.
    ''' </summary>
    Public Function GetParentEntityType(ByVal ForeignKeyPropertyName As String) As System.Type Implements IObjectWithChangeTracker.GetParentEntityType
        ' The input is lowered first, so "PupilID", "pupilid" and "PUPILID" all match. A name that
        ' is not a foreign key, such as GroupWaitingListID or Notes, returns Nothing, and a
        ' Nothing argument throws NullReferenceException from ToLower.
        Select Case ForeignKeyPropertyName.ToLower
            Case "activityrate"
                Return GetType(tblActivityRate)
            Case "billingtype"
                Return GetType(tblBillingType)
            Case "groupid"
                Return GetType(tblGroup)
            Case "groupmemberid"
                Return GetType(tblGroupMember)
            Case "paysliptransid"
                Return GetType(tblPayslip)
            Case "resourcegroup"
                Return GetType(tblResourceGroup)
            Case "teacherid"
                Return GetType(tblTeacher)
            Case "pupilid"
                Return GetType(tblPupil)
            Case "debtor"
                Return GetType(tblDebtor)
            Case "remission"
                Return GetType(tblRemission)
            Case "subject"
                Return GetType(tblSubject)
            Case "onlineapplicationlineid"
                Return GetType(tblOnlineApplicationLine)
            Case Else
                Return Nothing
        End Select
    End Function

    ''' <summary>
    ''' The fixed string is the same name as the tblGroupWaitingLists collection that each related
    ''' type exposes and that the Fixup methods use.
    ''' </summary>
    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return "tblGroupWaitingLists"
    End Function

    ''' <summary>
    ''' Reports False for any entity, because this type holds no child collections to add to.
    ''' Entity.GetType() still runs first, so a Nothing argument throws NullReferenceException.
    ''' </summary>
    Public Function AddEntityToCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
        Dim entityType As System.Type = Entity.GetType()
        Return False
    End Function

    ''' <summary>
    ''' Mirrors AddEntityToCollection: it returns False for any entity and throws the same
    ''' NullReferenceException on a Nothing argument.
    ''' </summary>
    Public Function RemoveEntityFromCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
        Dim entityType As System.Type = Entity.GetType()
        Return False
    End Function

    ''' <summary>
    ''' Deep-copies the entry by writing it to a memory stream with a DataContractSerializer and
    ''' reading it back. Every DataMember comes along, including the ChangeTracker and each related
    ''' object reachable through the navigation properties, so the copy gets new instances of those
    ''' objects rather than sharing them. Reading runs OnDeserializingMethod and
    ''' OnDeserializedMethod, so no Fixup runs during the copy and the copy ends with tracking
    ''' enabled.
    ''' </summary>
    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
        Dim x As New DataContractSerializer(GetType(tblGroupWaitingList))
        Using strm As New MemoryStream()
            x.WriteObject(strm, Me)
            ' The stream must be rewound after writing; otherwise ReadObject would start at the
            ' end and find no data.
            strm.Position = 0
            Return CType(x.ReadObject(strm), tblGroupWaitingList)
        End Using
    End Function

    ''' <summary>
    ''' Primary key of the entry; EntityKey reads this field directly.
    ''' </summary>
    Private _groupWaitingListID As System.Guid
    <DataMember()>
    Public Property GroupWaitingListID() As System.Guid
        Get
            Return _groupWaitingListID
        End Get
        Set(ByVal value As System.Guid)
            ' Object.Equals on boxed Guids compares values, so assigning the same key again does
            ' nothing, even when tracking is on.
            If Not Object.Equals(_groupWaitingListID, value) Then
                ' Once tracking is enabled, the key is frozen unless the state is Added. For
                ' example, an entry in state Unchanged or Modified throws here, while a newly
                ' added entry may still receive a different key. No original value is recorded for
                ' the key.
                If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                    Throw New InvalidOperationException("The property 'GroupWaitingListID' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If
                _groupWaitingListID = value
                OnPropertyChanged("GroupWaitingListID")
            End If
        End Set
    End Property

    Private _pupilID As System.Guid
    <DataMember()>
    Public Property PupilID() As System.Guid
        Get
            Return _pupilID
        End Get
        Set(ByVal value As System.Guid)
            ' Only a real change is processed. This also makes the nested assignment from
            ' FixuptblPupil do nothing when the pupil's key already equals the stored one.
            If Not Object.Equals(_pupilID, value) Then
                ' The old key goes to the tracker before anything changes, so the tracker gets the
                ' pre-change value even if the navigation is cleared below.
                ChangeTracker.RecordOriginalValue("PupilID", _pupilID)
                ' While a graph is being read, keys and related objects arrive one member at a
                ' time, so a comparison then could discard a related object that was read before
                ' its key. The check waits until reading ends.
                If Not IsDeserializing Then
                    ' A loaded pupil whose key differs from the new value no longer matches, so it
                    ' is detached. That runs FixuptblPupil, which removes this entry from the old
                    ' pupil's tblGroupWaitingLists. Because the pupil link is required, that fixup
                    ' leaves the key alone, and the new value is stored on the next line.
                    If tblPupil IsNot Nothing AndAlso tblPupil.PupilID <> value Then
                        tblPupil = Nothing
                    End If
                End If
                _pupilID = value
                OnPropertyChanged("PupilID")
            End If
        End Set
    End Property

    Private _groupID As System.Guid
    <DataMember()>
    Public Property GroupID() As System.Guid
        Get
            Return _groupID
        End Get
        Set(ByVal value As System.Guid)
            If Not Object.Equals(_groupID, value) Then
                ChangeTracker.RecordOriginalValue("GroupID", _groupID)
                If Not IsDeserializing Then
                    ' Same rule as for PupilID; note that the related key is spelled GroupId on
                    ' tblGroup.
                    If tblGroup IsNot Nothing AndAlso tblGroup.GroupId <> value Then
                        tblGroup = Nothing
                    End If
                End If
                _groupID = value
                OnPropertyChanged("GroupID")
            End If
        End Set
    End Property

    Private _resourceSource As String
    <DataMember()>
    Public Property ResourceSource() As String
        Get
            Return _resourceSource
        End Get
        Set(ByVal value As String)
            ' Strings compare by value, and Nothing differs from "", so switching between an empty
            ' string and Nothing counts as a change and is recorded.
            If Not Object.Equals(_resourceSource, value) Then
                ChangeTracker.RecordOriginalValue("ResourceSource", _resourceSource)
                _resourceSource = value
                OnPropertyChanged("ResourceSource")
            End If
        End Set
    End Property

    Private _applicationDate As System.DateTime
    <DataMember()>
    Public Property ApplicationDate() As System.DateTime
        Get
            Return _applicationDate
        End Get
        Set(ByVal value As System.DateTime)
            ' DateTime equality includes the time of day, so setting the same date with a
            ' different time counts as a change.
            If Not Object.Equals(_applicationDate, value) Then
                ChangeTracker.RecordOriginalValue("ApplicationDate", _applicationDate)
                _applicationDate = value
                OnPropertyChanged("ApplicationDate")
            End If
        End Set
    End Property

    Private _startDate As System.DateTime?
    <DataMember()>
    Public Property StartDate() As System.DateTime?
        Get
            Return _startDate
        End Get
        Set(ByVal value As System.DateTime?)
            ' Object.Equals on two empty nullables is True, so clearing an already empty StartDate
            ' does nothing, while Nothing against a date counts as a change.
            If Not Object.Equals(_startDate, value) Then
                ChangeTracker.RecordOriginalValue("StartDate", _startDate)
                _startDate = value
                OnPropertyChanged("StartDate")
            End If
        End Set
    End Property

    Private _notes As String
    <DataMember()>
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

    Private _paymentType As System.Int16
    <DataMember()>
    Public Property PaymentType() As System.Int16
        Get
            Return _paymentType
        End Get
        Set(ByVal value As System.Int16)
            If Not Object.Equals(_paymentType, value) Then
                ChangeTracker.RecordOriginalValue("PaymentType", _paymentType)
                _paymentType = value
                OnPropertyChanged("PaymentType")
            End If
        End Set
    End Property

    Private _chequeNo As String
    <DataMember()>
    Public Property ChequeNo() As String
        Get
            Return _chequeNo
        End Get
        Set(ByVal value As String)
            If Not Object.Equals(_chequeNo, value) Then
                ChangeTracker.RecordOriginalValue("ChequeNo", _chequeNo)
                _chequeNo = value
                OnPropertyChanged("ChequeNo")
            End If
        End Set
    End Property

    Private _paymentNotes As String
    <DataMember()>
    Public Property PaymentNotes() As String
        Get
            Return _paymentNotes
        End Get
        Set(ByVal value As String)
            If Not Object.Equals(_paymentNotes, value) Then
                ChangeTracker.RecordOriginalValue("PaymentNotes", _paymentNotes)
                _paymentNotes = value
                OnPropertyChanged("PaymentNotes")
            End If
        End Set
    End Property

    Private _paidWithApplication As Decimal
    <DataMember()>
    Public Property PaidWithApplication() As Decimal
        Get
            Return _paidWithApplication
        End Get
        Set(ByVal value As Decimal)
            ' Decimal equality compares numeric value and ignores trailing zeros, so replacing 5.0
            ' with 5.00 is not a change and nothing is recorded.
            If Not Object.Equals(_paidWithApplication, value) Then
                ChangeTracker.RecordOriginalValue("PaidWithApplication", _paidWithApplication)
                _paidWithApplication = value
                OnPropertyChanged("PaidWithApplication")
            End If
        End Set
    End Property

    Private _payslipTransID As Guid?
    <DataMember()>
    Public Property PayslipTransID() As Guid?
        Get
            Return _payslipTransID
        End Get
        Set(ByVal value As Guid?)
            ' The key is nullable, so Object.Equals is used: it treats two Nothing values as equal
            ' and Nothing against a Guid as different.
            If Not Object.Equals(_payslipTransID, value) Then
                ChangeTracker.RecordOriginalValue("PayslipTransID", _payslipTransID)
                If Not IsDeserializing Then
                    ' A loaded payslip with a different TransID is detached. For this optional
                    ' link, the detach runs FixuptblPayslip with skipKeys False, which re-enters
                    ' this setter with Nothing. The field still holds the old id at that point, so
                    ' the nested call records it, clears the field and raises PropertyChanged.
                    ' This outer call then stores the new value and raises PropertyChanged a
                    ' second time.
                    If tblPayslip IsNot Nothing AndAlso Not Object.Equals(tblPayslip.TransID, value) Then
                        tblPayslip = Nothing
                    End If
                End If
                _payslipTransID = value
                OnPropertyChanged("PayslipTransID")
            End If
        End Set
    End Property

    Private _payslipLineNo As Int16?
    <DataMember()>
    Public Property PayslipLineNo() As Int16?
        Get
            Return _payslipLineNo
        End Get
        Set(ByVal value As Int16?)
            ' This value has no navigation of its own; it is tracked like any plain value next to
            ' PayslipTransID and is not changed by the payslip fixup.
            If Not Object.Equals(_payslipLineNo, value) Then
                ChangeTracker.RecordOriginalValue("PayslipLineNo", _payslipLineNo)
                _payslipLineNo = value
                OnPropertyChanged("PayslipLineNo")
            End If
        End Set
    End Property

    Private _debtor As System.Guid
    <DataMember()>
    Public Property Debtor() As System.Guid
        Get
            Return _debtor
        End Get
        Set(ByVal value As System.Guid)
            If Not Object.Equals(_debtor, value) Then
                ChangeTracker.RecordOriginalValue("Debtor", _debtor)
                If Not IsDeserializing Then
                    ' Required link, handled like PupilID: detaching a mismatched debtor leaves
                    ' the key for this setter to store.
                    If tblDebtor IsNot Nothing AndAlso tblDebtor.Debtor <> value Then
                        tblDebtor = Nothing
                    End If
                End If
                _debtor = value
                OnPropertyChanged("Debtor")
            End If
        End Set
    End Property

    Private _teacherID As System.Guid?
    <DataMember()>
    Public Property TeacherID() As System.Guid?
        Get
            Return _teacherID
        End Get
        Set(ByVal value As System.Guid?)
            If Not Object.Equals(_teacherID, value) Then
                ChangeTracker.RecordOriginalValue("TeacherID", _teacherID)
                If Not IsDeserializing Then
                    ' Example: the key is A, teacher A is loaded, and the key is set to B.
                    ' Original A is recorded, and because A differs from B, tblTeacher becomes
                    ' Nothing. FixuptblTeacher removes this entry from teacher A's list and, since
                    ' the link is optional, sets TeacherID to Nothing through this same setter.
                    ' This call then stores B. The end state is TeacherID B with no teacher
                    ' loaded.
                    If tblTeacher IsNot Nothing AndAlso Not Object.Equals(tblTeacher.TeacherID, value) Then
                        tblTeacher = Nothing
                    End If
                End If
                _teacherID = value
                OnPropertyChanged("TeacherID")
            End If
        End Set
    End Property

    Private _subject As System.Guid
    <DataMember()>
    Public Property Subject() As System.Guid
        Get
            Return _subject
        End Get
        Set(ByVal value As System.Guid)
            If Not Object.Equals(_subject, value) Then
                ChangeTracker.RecordOriginalValue("Subject", _subject)
                If Not IsDeserializing Then
                    ' Required link, handled like PupilID.
                    If tblSubject IsNot Nothing AndAlso tblSubject.Subject <> value Then
                        tblSubject = Nothing
                    End If
                End If
                _subject = value
                OnPropertyChanged("Subject")
            End If
        End Set
    End Property

    Private _remission As System.Guid?
    <DataMember()>
    Public Property Remission() As System.Guid?
        Get
            Return _remission
        End Get
        Set(ByVal value As System.Guid?)
            If Not Object.Equals(_remission, value) Then
                ChangeTracker.RecordOriginalValue("Remission", _remission)
                If Not IsDeserializing Then
                    ' Optional link, handled like TeacherID, including the nested clear to Nothing
                    ' when a mismatched remission is detached.
                    If tblRemission IsNot Nothing AndAlso Not Object.Equals(tblRemission.Remission, value) Then
                        tblRemission = Nothing
                    End If
                End If
                _remission = value
                OnPropertyChanged("Remission")
            End If
        End Set
    End Property

    Private _groupMemberID As System.Guid?
    <DataMember()>
    Public Property GroupMemberID() As System.Guid?
        Get
            Return _groupMemberID
        End Get
        Set(ByVal value As System.Guid?)
            If Not Object.Equals(_groupMemberID, value) Then
                ChangeTracker.RecordOriginalValue("GroupMemberID", _groupMemberID)
                If Not IsDeserializing Then
                    ' Optional link, handled like TeacherID: detaching a mismatched member briefly
                    ' sets GroupMemberID to Nothing before the new value is stored.
                    If tblGroupMember IsNot Nothing AndAlso Not Object.Equals(tblGroupMember.GroupMemberID, value) Then
                        tblGroupMember = Nothing
                    End If
                End If
                _groupMemberID = value
                OnPropertyChanged("GroupMemberID")
            End If
        End Set
    End Property

    Private _activityRate As System.Guid
    <DataMember()>
    Public Property ActivityRate() As System.Guid
        Get
            Return _activityRate
        End Get
        Set(ByVal value As System.Guid)
            If Not Object.Equals(_activityRate, value) Then
                ChangeTracker.RecordOriginalValue("ActivityRate", _activityRate)
                If Not IsDeserializing Then
                    ' Required link, handled like PupilID; the detach does not touch the key.
                    If tblActivityRate IsNot Nothing AndAlso tblActivityRate.ActivityRate <> value Then
                        tblActivityRate = Nothing
                    End If
                End If
                _activityRate = value
                OnPropertyChanged("ActivityRate")
            End If
        End Set
    End Property

    Private _billingType As System.Guid
    <DataMember()>
    Public Property BillingType() As System.Guid
        Get
            Return _billingType
        End Get
        Set(ByVal value As System.Guid)
            If Not Object.Equals(_billingType, value) Then
                ChangeTracker.RecordOriginalValue("BillingType", _billingType)
                If Not IsDeserializing Then
                    ' Required link, handled like PupilID.
                    If tblBillingType IsNot Nothing AndAlso tblBillingType.BillingType <> value Then
                        tblBillingType = Nothing
                    End If
                End If
                _billingType = value
                OnPropertyChanged("BillingType")
            End If
        End Set
    End Property

    Private _resourceGroup As System.Guid?
    <DataMember()>
    Public Property ResourceGroup() As System.Guid?
        Get
            Return _resourceGroup
        End Get
        Set(ByVal value As System.Guid?)
            If Not Object.Equals(_resourceGroup, value) Then
                ChangeTracker.RecordOriginalValue("ResourceGroup", _resourceGroup)
                If Not IsDeserializing Then
                    ' Optional link, handled like TeacherID, with the same double PropertyChanged
                    ' when a mismatched resource group is detached.
                    If tblResourceGroup IsNot Nothing AndAlso Not Object.Equals(tblResourceGroup.ResourceGroup, value) Then
                        tblResourceGroup = Nothing
                    End If
                End If
                _resourceGroup = value
                OnPropertyChanged("ResourceGroup")
            End If
        End Set
    End Property

    Private _onlineApplicationLineID As System.Guid?
    <DataMember()>
    Public Property OnlineApplicationLineID() As System.Guid?
        Get
            Return _onlineApplicationLineID
        End Get
        Set(ByVal value As System.Guid?)
            If Not Object.Equals(_onlineApplicationLineID, value) Then
                ChangeTracker.RecordOriginalValue("OnlineApplicationLineID", _onlineApplicationLineID)
                If Not IsDeserializing Then
                    ' Optional link, handled like TeacherID.
                    If tblOnlineApplicationLine IsNot Nothing AndAlso Not Object.Equals(tblOnlineApplicationLine.OnlineApplicationLineID, value) Then
                        tblOnlineApplicationLine = Nothing
                    End If
                End If
                _onlineApplicationLineID = value
                OnPropertyChanged("OnlineApplicationLineID")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property tblActivityRate() As tblActivityRate
        Get
            Return _tblActivityRate
        End Get
        Set(ByVal value As tblActivityRate)
            ' ReferenceEquals means that a different instance with the same key still counts as a
            ' change and runs the fixup, while assigning the same instance again does nothing.
            If Not Object.ReferenceEquals(_tblActivityRate, value) Then
                Dim previousValue As tblActivityRate = _tblActivityRate
                ' The field is set before the fixup, so the fixup reads the new object through the
                ' property and receives the old one as previousValue.
                _tblActivityRate = value
                FixuptblActivityRate(previousValue)
                ' This only raises PropertyChanged; any Modified state comes from the key
                ' assignment inside the fixup.
                OnNavigationPropertyChanged("tblActivityRate")
            End If
        End Set
    End Property
    Private _tblActivityRate As tblActivityRate
    <DataMember()>
    Public Property tblBillingType() As tblBillingType
        Get
            Return _tblBillingType
        End Get
        Set(ByVal value As tblBillingType)
            If Not Object.ReferenceEquals(_tblBillingType, value) Then
                Dim previousValue As tblBillingType = _tblBillingType
                _tblBillingType = value
                ' The fixup copies the new billing type's key into BillingType; the entry becomes
                ' Modified there if that key differs.
                FixuptblBillingType(previousValue)
                OnNavigationPropertyChanged("tblBillingType")
            End If
        End Set
    End Property
    Private _tblBillingType As tblBillingType
    <DataMember()>
    Public Property tblGroup() As tblGroup
        Get
            Return _tblGroup
        End Get
        Set(ByVal value As tblGroup)
            If Not Object.ReferenceEquals(_tblGroup, value) Then
                Dim previousValue As tblGroup = _tblGroup
                _tblGroup = value
                ' Passing previousValue lets the fixup take this entry out of the old group's
                ' tblGroupWaitingLists before adding it to the new one.
                FixuptblGroup(previousValue)
                OnNavigationPropertyChanged("tblGroup")
            End If
        End Set
    End Property
    Private _tblGroup As tblGroup
    <DataMember()>
    Public Property tblGroupMember() As tblGroupMember
        Get
            Return _tblGroupMember
        End Get
        Set(ByVal value As tblGroupMember)
            If Not Object.ReferenceEquals(_tblGroupMember, value) Then
                Dim previousValue As tblGroupMember = _tblGroupMember
                _tblGroupMember = value
                ' Assigning Nothing here also sets GroupMemberID to Nothing, because the fixup
                ' clears optional keys on detach.
                FixuptblGroupMember(previousValue)
                OnNavigationPropertyChanged("tblGroupMember")
            End If
        End Set
    End Property
    Private _tblGroupMember As tblGroupMember
    <DataMember()>
    Public Property tblPayslip() As tblPayslip
        Get
            Return _tblPayslip
        End Get
        Set(ByVal value As tblPayslip)
            If Not Object.ReferenceEquals(_tblPayslip, value) Then
                Dim previousValue As tblPayslip = _tblPayslip
                _tblPayslip = value
                ' Assigning Nothing here also sets PayslipTransID to Nothing but leaves
                ' PayslipLineNo as it was.
                FixuptblPayslip(previousValue)
                OnNavigationPropertyChanged("tblPayslip")
            End If
        End Set
    End Property
    Private _tblPayslip As tblPayslip
    <DataMember()>
    Public Property tblResourceGroup() As tblResourceGroup
        Get
            Return _tblResourceGroup
        End Get
        Set(ByVal value As tblResourceGroup)
            If Not Object.ReferenceEquals(_tblResourceGroup, value) Then
                Dim previousValue As tblResourceGroup = _tblResourceGroup
                _tblResourceGroup = value
                ' Assigning Nothing here also sets ResourceGroup to Nothing.
                FixuptblResourceGroup(previousValue)
                OnNavigationPropertyChanged("tblResourceGroup")
            End If
        End Set
    End Property
    Private _tblResourceGroup As tblResourceGroup
    <DataMember()>
    Public Property tblTeacher() As tblTeacher
        Get
            Return _tblTeacher
        End Get
        Set(ByVal value As tblTeacher)
            If Not Object.ReferenceEquals(_tblTeacher, value) Then
                Dim previousValue As tblTeacher = _tblTeacher
                _tblTeacher = value
                ' Assigning Nothing here also sets TeacherID to Nothing.
                FixuptblTeacher(previousValue)
                OnNavigationPropertyChanged("tblTeacher")
            End If
        End Set
    End Property
    Private _tblTeacher As tblTeacher
    <DataMember()>
    Public Property tblPupil() As tblPupil
        Get
            Return _tblPupil
        End Get
        Set(ByVal value As tblPupil)
            If Not Object.ReferenceEquals(_tblPupil, value) Then
                Dim previousValue As tblPupil = _tblPupil
                _tblPupil = value
                ' Assigning Nothing here only unlinks the pupil; PupilID keeps its value.
                FixuptblPupil(previousValue)
                OnNavigationPropertyChanged("tblPupil")
            End If
        End Set
    End Property
    Private _tblPupil As tblPupil
    <DataMember()>
    Public Property tblDebtor() As tblDebtor
        Get
            Return _tblDebtor
        End Get
        Set(ByVal value As tblDebtor)
            If Not Object.ReferenceEquals(_tblDebtor, value) Then
                Dim previousValue As tblDebtor = _tblDebtor
                _tblDebtor = value
                ' Assigning Nothing here only unlinks the debtor; Debtor keeps its value.
                FixuptblDebtor(previousValue)
                OnNavigationPropertyChanged("tblDebtor")
            End If
        End Set
    End Property
    Private _tblDebtor As tblDebtor
    <DataMember()>
    Public Property tblRemission() As tblRemission
        Get
            Return _tblRemission
        End Get
        Set(ByVal value As tblRemission)
            If Not Object.ReferenceEquals(_tblRemission, value) Then
                Dim previousValue As tblRemission = _tblRemission
                _tblRemission = value
                ' Assigning Nothing here also sets Remission to Nothing.
                FixuptblRemission(previousValue)
                OnNavigationPropertyChanged("tblRemission")
            End If
        End Set
    End Property
    Private _tblRemission As tblRemission
    <DataMember()>
    Public Property tblSubject() As tblSubject
        Get
            Return _tblSubject
        End Get
        Set(ByVal value As tblSubject)
            If Not Object.ReferenceEquals(_tblSubject, value) Then
                Dim previousValue As tblSubject = _tblSubject
                _tblSubject = value
                ' Assigning Nothing here only unlinks the subject; Subject keeps its value.
                FixuptblSubject(previousValue)
                OnNavigationPropertyChanged("tblSubject")
            End If
        End Set
    End Property
    Private _tblSubject As tblSubject
    <DataMember()>
    Public Property tblOnlineApplicationLine() As tblOnlineApplicationLine
        Get
            Return _tblOnlineApplicationLine
        End Get
        Set(ByVal value As tblOnlineApplicationLine)
            If Not Object.ReferenceEquals(_tblOnlineApplicationLine, value) Then
                Dim previousValue As tblOnlineApplicationLine = _tblOnlineApplicationLine
                _tblOnlineApplicationLine = value
                ' Assigning Nothing here also sets OnlineApplicationLineID to Nothing.
                FixuptblOnlineApplicationLine(previousValue)
                OnNavigationPropertyChanged("tblOnlineApplicationLine")
            End If
        End Set
    End Property
    Private _tblOnlineApplicationLine As tblOnlineApplicationLine

    ''' <summary>
    ''' Added and Deleted are left as they are, so an unsaved new entry stays Added and a deleted
    ''' one stays Deleted. Unchanged or Modified becomes Modified. The state is set before the event
    ''' is raised, so handlers already see the new state.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
        If (Me.ChangeTracker.State <> ObjectState.Added AndAlso Me.ChangeTracker.State <> ObjectState.Deleted) Then
            Me.ChangeTracker.State = ObjectState.Modified
        End If
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Raises the event without touching the tracker state, so reference changes alone do not make
    ''' the entry Modified.
    ''' </summary>
    Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub
    ''' <summary>
    ''' Private only in name: it implements INotifyPropertyChanged.PropertyChanged, so subscribers
    ''' reach it through the interface.
    ''' </summary>
    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
#Region "ChangeTracking"

    ''' <summary>
    ''' The binary formatter skips this field. The data contract serializer still carries the
    ''' tracker through the DataMember property below, and that property's setter reattaches the
    ''' handler.
    ''' </summary>
    <NonSerialized()>
    Private _changeTracker As ObjectChangeTracker
    <DataMember()>
    Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
        Get
            ' Created on first use, so the tracker is never Nothing when a setter reads it,
            ' including setters called from the constructor.
            If _changeTracker Is Nothing Then
                _changeTracker = New ObjectChangeTracker()
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            Return _changeTracker
        End Get
        Set(ByVal value As ObjectChangeTracker)
            ' The handler moves from the old tracker to the new one. Only the current tracker's
            ' state changes reach HandleObjectStateChanging, and the old tracker no longer
            ' references this entry through that handler.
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
    ''' On a change to Deleted, all navigation references are dropped. Each drop runs its fixup,
    ''' which takes this entry out of the related objects' tblGroupWaitingLists collections and, for
    ''' the optional links, sets the key to Nothing.
    ''' </summary>
    Private Sub HandleObjectStateChanging(ByVal sender As Object, ByVal e As ObjectStateChangingEventArgs)
        If e.NewState = ObjectState.Deleted Then
            ClearNavigationProperties()
        End If
    End Sub

    ''' <summary>
    ''' Readable by derived classes, but set only by the two serialization callbacks below.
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
    ''' The serializer calls this before reading any member, so every setter that runs during
    ''' reading sees IsDeserializing True and skips the mismatch checks and fixup.
    ''' </summary>
    <OnDeserializing()>
    Public Sub OnDeserializingMethod(ByVal context As StreamingContext)
        Me.IsDeserializing = True
    End Sub

    ''' <summary>
    ''' Runs after all members are read. Fixup resumes and tracking is switched on, so a freshly
    ''' read or cloned entry starts recording changes, and its key becomes read-only unless its
    ''' state is Added.
    ''' </summary>
    <OnDeserialized()>
    Public Sub OnDeserializedMethod(ByVal context As StreamingContext)
        Me.IsDeserializing = False
        Me.ChangeTracker.ChangeTrackingEnabled = True
    End Sub

    ''' <summary>
    ''' Goes through each navigation setter rather than the fields, so the related collections and
    ''' the optional keys are updated. PupilID, GroupID, Debtor, Subject, ActivityRate and
    ''' BillingType keep their values, because their fixups never clear the key.
    ''' </summary>
    Protected Overridable Sub ClearNavigationProperties()
        Me.tblActivityRate = Nothing
        Me.tblBillingType = Nothing
        Me.tblGroup = Nothing
        Me.tblGroupMember = Nothing
        Me.tblPayslip = Nothing
        Me.tblResourceGroup = Nothing
        Me.tblTeacher = Nothing
        Me.tblPupil = Nothing
        Me.tblDebtor = Nothing
        Me.tblRemission = Nothing
        Me.tblSubject = Nothing
        Me.tblOnlineApplicationLine = Nothing
    End Sub

#End Region

#Region "Associations"

    ''' <summary>
    ''' Keeps both sides of the activity-rate link consistent after tblActivityRate changes. While
    ''' deserializing it does nothing, so reading a graph changes no collections or keys. Otherwise
    ''' the entry leaves the old rate's tblGroupWaitingLists, joins the new rate's, and takes its
    ''' key. A Nothing rate leaves ActivityRate unchanged because the link is required.
    ''' </summary>
    Private Sub FixuptblActivityRate(ByVal previousValue As tblActivityRate)
        If Me.IsDeserializing Then
        Else
            If (Not (previousValue) Is Nothing) Then
                ' Checking Contains before Remove and Add keeps the collection from ever listing
                ' this entry twice, and makes the call a no-op when the other side has already
                ' moved it.
                If previousValue.tblGroupWaitingLists.Contains(Me) Then
                    previousValue.tblGroupWaitingLists.Remove(Me)
                End If
            End If
            If (Not (Me.tblActivityRate) Is Nothing) Then
                If Not Me.tblActivityRate.tblGroupWaitingLists.Contains(Me) Then
                    Me.tblActivityRate.tblGroupWaitingLists.Add(Me)
                End If
                ' Goes through the ActivityRate setter, which records the old key and marks the
                ' entry Modified if the key differs. The setter's mismatch check finds that the
                ' new rate already holds this key, so the rate is kept.
                ActivityRate = Me.tblActivityRate.ActivityRate
            End If
            If Me.ChangeTracker.ChangeTrackingEnabled Then
                ' If the reference recorded as original is the one now assigned, the change has
                ' been undone and the record is dropped. Example: replacing rate R1 with R2 passes
                ' R1 to RecordOriginalValue; assigning R1 back finds R1 under "tblActivityRate"
                ' and removes that entry. Any other case passes the previous reference on.
                If Me.ChangeTracker.OriginalValues.ContainsKey("tblActivityRate") AndAlso (Me.ChangeTracker.OriginalValues("tblActivityRate") Is Me.tblActivityRate) Then
                    Me.ChangeTracker.OriginalValues.Remove("tblActivityRate")
                Else
                    Me.ChangeTracker.RecordOriginalValue("tblActivityRate", previousValue)
                End If
                ' A newly attached rate whose tracker is not enabled gets StartTracking, so both
                ' ends of the link are tracked from now on.
                If (Not (Me.tblActivityRate) Is Nothing) AndAlso (Not Me.tblActivityRate.ChangeTracker.ChangeTrackingEnabled) Then
                    Me.tblActivityRate.StartTracking()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same steps as FixuptblActivityRate for the billing type. The link is required, so detaching
    ''' leaves BillingType as it was.
    ''' </summary>
    Private Sub FixuptblBillingType(ByVal previousValue As tblBillingType)
        If Me.IsDeserializing Then
        Else
            If (Not (previousValue) Is Nothing) Then
                If previousValue.tblGroupWaitingLists.Contains(Me) Then
                    previousValue.tblGroupWaitingLists.Remove(Me)
                End If
            End If
            If (Not (Me.tblBillingType) Is Nothing) Then
                If Not Me.tblBillingType.tblGroupWaitingLists.Contains(Me) Then
                    Me.tblBillingType.tblGroupWaitingLists.Add(Me)
                End If
                ' Assigning through the setter means an unchanged key does nothing, while a new
                ' key is recorded and marks the entry Modified.
                BillingType = Me.tblBillingType.BillingType
            End If
            If Me.ChangeTracker.ChangeTrackingEnabled Then
                If Me.ChangeTracker.OriginalValues.ContainsKey("tblBillingType") AndAlso (Me.ChangeTracker.OriginalValues("tblBillingType") Is Me.tblBillingType) Then
                    Me.ChangeTracker.OriginalValues.Remove("tblBillingType")
                Else
                    Me.ChangeTracker.RecordOriginalValue("tblBillingType", previousValue)
                End If
                If (Not (Me.tblBillingType) Is Nothing) AndAlso (Not Me.tblBillingType.ChangeTracker.ChangeTrackingEnabled) Then
                    Me.tblBillingType.StartTracking()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same steps for the group, reading the key from tblGroup.GroupId. The link is required, so a
    ''' Nothing group keeps GroupID.
    ''' </summary>
    Private Sub FixuptblGroup(ByVal previousValue As tblGroup)
        If Me.IsDeserializing Then
        Else
            If (Not (previousValue) Is Nothing) Then
                If previousValue.tblGroupWaitingLists.Contains(Me) Then
                    previousValue.tblGroupWaitingLists.Remove(Me)
                End If
            End If
            If (Not (Me.tblGroup) Is Nothing) Then
                If Not Me.tblGroup.tblGroupWaitingLists.Contains(Me) Then
                    Me.tblGroup.tblGroupWaitingLists.Add(Me)
                End If
                GroupID = Me.tblGroup.GroupId
            End If
            If Me.ChangeTracker.ChangeTrackingEnabled Then
                If Me.ChangeTracker.OriginalValues.ContainsKey("tblGroup") AndAlso (Me.ChangeTracker.OriginalValues("tblGroup") Is Me.tblGroup) Then
                    Me.ChangeTracker.OriginalValues.Remove("tblGroup")
                Else
                    Me.ChangeTracker.RecordOriginalValue("tblGroup", previousValue)
                End If
                If (Not (Me.tblGroup) Is Nothing) AndAlso (Not Me.tblGroup.ChangeTracker.ChangeTrackingEnabled) Then
                    Me.tblGroup.StartTracking()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same steps for the group member, with one difference for this optional link: when the
    ''' reference becomes Nothing, GroupMemberID is set to Nothing unless skipKeys is True. Every
    ''' call in this class passes only previousValue, so skipKeys is False and detaching always
    ''' clears the key.
    ''' </summary>
    Private Sub FixuptblGroupMember(ByVal previousValue As tblGroupMember, Optional ByVal skipKeys As Boolean = False)
        If Me.IsDeserializing Then
        Else
            If (Not (previousValue) Is Nothing) Then
                If previousValue.tblGroupWaitingLists.Contains(Me) Then
                    previousValue.tblGroupWaitingLists.Remove(Me)
                End If
            End If
            If (Not (Me.tblGroupMember) Is Nothing) Then
                If Not Me.tblGroupMember.tblGroupWaitingLists.Contains(Me) Then
                    Me.tblGroupMember.tblGroupWaitingLists.Add(Me)
                End If
                GroupMemberID = Me.tblGroupMember.GroupMemberID
            Else
                ' Reached only on detach. This is the nested setter call described at TeacherID
                ' when a key mismatch caused the detach.
                If Not skipKeys Then
                    GroupMemberID = Nothing
                End If
            End If
            If Me.ChangeTracker.ChangeTrackingEnabled Then
                If Me.ChangeTracker.OriginalValues.ContainsKey("tblGroupMember") AndAlso (Me.ChangeTracker.OriginalValues("tblGroupMember") Is Me.tblGroupMember) Then
                    Me.ChangeTracker.OriginalValues.Remove("tblGroupMember")
                Else
                    Me.ChangeTracker.RecordOriginalValue("tblGroupMember", previousValue)
                End If
                If (Not (Me.tblGroupMember) Is Nothing) AndAlso (Not Me.tblGroupMember.ChangeTracker.ChangeTrackingEnabled) Then
                    Me.tblGroupMember.StartTracking()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Optional link, handled like FixuptblGroupMember, with the key taken from tblPayslip.TransID.
    ''' PayslipLineNo is never touched here, so it keeps its value when the payslip is detached.
    ''' </summary>
    Private Sub FixuptblPayslip(ByVal previousValue As tblPayslip, Optional ByVal skipKeys As Boolean = False)
        If Me.IsDeserializing Then
        Else
            If (Not (previousValue) Is Nothing) Then
                If previousValue.tblGroupWaitingLists.Contains(Me) Then
                    previousValue.tblGroupWaitingLists.Remove(Me)
                End If
            End If
            If (Not (Me.tblPayslip) Is Nothing) Then
                If Not Me.tblPayslip.tblGroupWaitingLists.Contains(Me) Then
                    Me.tblPayslip.tblGroupWaitingLists.Add(Me)
                End If
                PayslipTransID = Me.tblPayslip.TransID
            Else
                If Not skipKeys Then
                    PayslipTransID = Nothing
                End If
            End If
            If Me.ChangeTracker.ChangeTrackingEnabled Then
                ' Undoing a payslip change, by assigning back the instance recorded as original,
                ' drops the record instead of adding another one.
                If Me.ChangeTracker.OriginalValues.ContainsKey("tblPayslip") AndAlso (Me.ChangeTracker.OriginalValues("tblPayslip") Is Me.tblPayslip) Then
                    Me.ChangeTracker.OriginalValues.Remove("tblPayslip")
                Else
                    Me.ChangeTracker.RecordOriginalValue("tblPayslip", previousValue)
                End If
                If (Not (Me.tblPayslip) Is Nothing) AndAlso (Not Me.tblPayslip.ChangeTracker.ChangeTrackingEnabled) Then
                    Me.tblPayslip.StartTracking()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Optional link, handled like FixuptblGroupMember: a Nothing resource group also clears
    ''' ResourceGroup.
    ''' </summary>
    Private Sub FixuptblResourceGroup(ByVal previousValue As tblResourceGroup, Optional ByVal skipKeys As Boolean = False)
        If Me.IsDeserializing Then
        Else
            If (Not (previousValue) Is Nothing) Then
                If previousValue.tblGroupWaitingLists.Contains(Me) Then
                    previousValue.tblGroupWaitingLists.Remove(Me)
                End If
            End If
            If (Not (Me.tblResourceGroup) Is Nothing) Then
                If Not Me.tblResourceGroup.tblGroupWaitingLists.Contains(Me) Then
                    Me.tblResourceGroup.tblGroupWaitingLists.Add(Me)
                End If
                ResourceGroup = Me.tblResourceGroup.ResourceGroup
            Else
                If Not skipKeys Then
                    ResourceGroup = Nothing
                End If
            End If
            If Me.ChangeTracker.ChangeTrackingEnabled Then
                If Me.ChangeTracker.OriginalValues.ContainsKey("tblResourceGroup") AndAlso (Me.ChangeTracker.OriginalValues("tblResourceGroup") Is Me.tblResourceGroup) Then
                    Me.ChangeTracker.OriginalValues.Remove("tblResourceGroup")
                Else
                    Me.ChangeTracker.RecordOriginalValue("tblResourceGroup", previousValue)
                End If
                If (Not (Me.tblResourceGroup) Is Nothing) AndAlso (Not Me.tblResourceGroup.ChangeTracker.ChangeTrackingEnabled) Then
                    Me.tblResourceGroup.StartTracking()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Optional link, handled like FixuptblGroupMember. Setting tblTeacher to Nothing clears
    ''' TeacherID through its setter, so the tracker sees both the reference change and the key
    ''' change.
    ''' </summary>
    Private Sub FixuptblTeacher(ByVal previousValue As tblTeacher, Optional ByVal skipKeys As Boolean = False)
        If Me.IsDeserializing Then
        Else
            If (Not (previousValue) Is Nothing) Then
                If previousValue.tblGroupWaitingLists.Contains(Me) Then
                    previousValue.tblGroupWaitingLists.Remove(Me)
                End If
            End If
            If (Not (Me.tblTeacher) Is Nothing) Then
                If Not Me.tblTeacher.tblGroupWaitingLists.Contains(Me) Then
                    Me.tblTeacher.tblGroupWaitingLists.Add(Me)
                End If
                TeacherID = Me.tblTeacher.TeacherID
            Else
                If Not skipKeys Then
                    TeacherID = Nothing
                End If
            End If
            If Me.ChangeTracker.ChangeTrackingEnabled Then
                If Me.ChangeTracker.OriginalValues.ContainsKey("tblTeacher") AndAlso (Me.ChangeTracker.OriginalValues("tblTeacher") Is Me.tblTeacher) Then
                    Me.ChangeTracker.OriginalValues.Remove("tblTeacher")
                Else
                    Me.ChangeTracker.RecordOriginalValue("tblTeacher", previousValue)
                End If
                If (Not (Me.tblTeacher) Is Nothing) AndAlso (Not Me.tblTeacher.ChangeTracker.ChangeTrackingEnabled) Then
                    Me.tblTeacher.StartTracking()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Required link, handled like FixuptblActivityRate: PupilID is copied from a new pupil but is
    ''' left alone when the pupil is cleared.
    ''' </summary>
    Private Sub FixuptblPupil(ByVal previousValue As tblPupil)
        If Me.IsDeserializing Then
        Else
            If (Not (previousValue) Is Nothing) Then
                If previousValue.tblGroupWaitingLists.Contains(Me) Then
                    previousValue.tblGroupWaitingLists.Remove(Me)
                End If
            End If
            If (Not (Me.tblPupil) Is Nothing) Then
                If Not Me.tblPupil.tblGroupWaitingLists.Contains(Me) Then
                    Me.tblPupil.tblGroupWaitingLists.Add(Me)
                End If
                PupilID = Me.tblPupil.PupilID
            End If
            If Me.ChangeTracker.ChangeTrackingEnabled Then
                If Me.ChangeTracker.OriginalValues.ContainsKey("tblPupil") AndAlso (Me.ChangeTracker.OriginalValues("tblPupil") Is Me.tblPupil) Then
                    Me.ChangeTracker.OriginalValues.Remove("tblPupil")
                Else
                    Me.ChangeTracker.RecordOriginalValue("tblPupil", previousValue)
                End If
                If (Not (Me.tblPupil) Is Nothing) AndAlso (Not Me.tblPupil.ChangeTracker.ChangeTrackingEnabled) Then
                    Me.tblPupil.StartTracking()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Required link, handled like FixuptblActivityRate; the key is read from tblDebtor.Debtor.
    ''' </summary>
    Private Sub FixuptblDebtor(ByVal previousValue As tblDebtor)
        If Me.IsDeserializing Then
        Else
            If (Not (previousValue) Is Nothing) Then
                If previousValue.tblGroupWaitingLists.Contains(Me) Then
                    previousValue.tblGroupWaitingLists.Remove(Me)
                End If
            End If
            If (Not (Me.tblDebtor) Is Nothing) Then
                If Not Me.tblDebtor.tblGroupWaitingLists.Contains(Me) Then
                    Me.tblDebtor.tblGroupWaitingLists.Add(Me)
                End If
                Debtor = Me.tblDebtor.Debtor
            End If
            If Me.ChangeTracker.ChangeTrackingEnabled Then
                If Me.ChangeTracker.OriginalValues.ContainsKey("tblDebtor") AndAlso (Me.ChangeTracker.OriginalValues("tblDebtor") Is Me.tblDebtor) Then
                    Me.ChangeTracker.OriginalValues.Remove("tblDebtor")
                Else
                    Me.ChangeTracker.RecordOriginalValue("tblDebtor", previousValue)
                End If
                If (Not (Me.tblDebtor) Is Nothing) AndAlso (Not Me.tblDebtor.ChangeTracker.ChangeTrackingEnabled) Then
                    Me.tblDebtor.StartTracking()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Optional link, handled like FixuptblGroupMember: a Nothing remission also clears Remission.
    ''' </summary>
    Private Sub FixuptblRemission(ByVal previousValue As tblRemission, Optional ByVal skipKeys As Boolean = False)
        If Me.IsDeserializing Then
        Else
            If (Not (previousValue) Is Nothing) Then
                If previousValue.tblGroupWaitingLists.Contains(Me) Then
                    previousValue.tblGroupWaitingLists.Remove(Me)
                End If
            End If
            If (Not (Me.tblRemission) Is Nothing) Then
                If Not Me.tblRemission.tblGroupWaitingLists.Contains(Me) Then
                    Me.tblRemission.tblGroupWaitingLists.Add(Me)
                End If
                Remission = Me.tblRemission.Remission
            Else
                If Not skipKeys Then
                    Remission = Nothing
                End If
            End If
            If Me.ChangeTracker.ChangeTrackingEnabled Then
                If Me.ChangeTracker.OriginalValues.ContainsKey("tblRemission") AndAlso (Me.ChangeTracker.OriginalValues("tblRemission") Is Me.tblRemission) Then
                    Me.ChangeTracker.OriginalValues.Remove("tblRemission")
                Else
                    Me.ChangeTracker.RecordOriginalValue("tblRemission", previousValue)
                End If
                If (Not (Me.tblRemission) Is Nothing) AndAlso (Not Me.tblRemission.ChangeTracker.ChangeTrackingEnabled) Then
                    Me.tblRemission.StartTracking()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Required link, handled like FixuptblActivityRate; Subject keeps its value when the subject
    ''' is cleared.
    ''' </summary>
    Private Sub FixuptblSubject(ByVal previousValue As tblSubject)
        If Me.IsDeserializing Then
        Else
            If (Not (previousValue) Is Nothing) Then
                If previousValue.tblGroupWaitingLists.Contains(Me) Then
                    previousValue.tblGroupWaitingLists.Remove(Me)
                End If
            End If
            If (Not (Me.tblSubject) Is Nothing) Then
                If Not Me.tblSubject.tblGroupWaitingLists.Contains(Me) Then
                    Me.tblSubject.tblGroupWaitingLists.Add(Me)
                End If
                Subject = Me.tblSubject.Subject
            End If
            If Me.ChangeTracker.ChangeTrackingEnabled Then
                If Me.ChangeTracker.OriginalValues.ContainsKey("tblSubject") AndAlso (Me.ChangeTracker.OriginalValues("tblSubject") Is Me.tblSubject) Then
                    Me.ChangeTracker.OriginalValues.Remove("tblSubject")
                Else
                    Me.ChangeTracker.RecordOriginalValue("tblSubject", previousValue)
                End If
                If (Not (Me.tblSubject) Is Nothing) AndAlso (Not Me.tblSubject.ChangeTracker.ChangeTrackingEnabled) Then
                    Me.tblSubject.StartTracking()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Optional link, handled like FixuptblGroupMember: a Nothing line also clears
    ''' OnlineApplicationLineID.
    ''' </summary>
    Private Sub FixuptblOnlineApplicationLine(ByVal previousValue As tblOnlineApplicationLine, Optional ByVal skipKeys As Boolean = False)
        If Me.IsDeserializing Then
        Else
            If (Not (previousValue) Is Nothing) Then
                If previousValue.tblGroupWaitingLists.Contains(Me) Then
                    previousValue.tblGroupWaitingLists.Remove(Me)
                End If
            End If
            If (Not (Me.tblOnlineApplicationLine) Is Nothing) Then
                If Not Me.tblOnlineApplicationLine.tblGroupWaitingLists.Contains(Me) Then
                    Me.tblOnlineApplicationLine.tblGroupWaitingLists.Add(Me)
                End If
                OnlineApplicationLineID = Me.tblOnlineApplicationLine.OnlineApplicationLineID
            Else
                If Not skipKeys Then
                    OnlineApplicationLineID = Nothing
                End If
            End If
            If Me.ChangeTracker.ChangeTrackingEnabled Then
                If Me.ChangeTracker.OriginalValues.ContainsKey("tblOnlineApplicationLine") AndAlso (Me.ChangeTracker.OriginalValues("tblOnlineApplicationLine") Is Me.tblOnlineApplicationLine) Then
                    Me.ChangeTracker.OriginalValues.Remove("tblOnlineApplicationLine")
                Else
                    Me.ChangeTracker.RecordOriginalValue("tblOnlineApplicationLine", previousValue)
                End If
                ' As with the other links, a newly attached line that is not yet tracking is
                ' started, so its own changes are recorded too.
                If (Not (Me.tblOnlineApplicationLine) Is Nothing) AndAlso (Not Me.tblOnlineApplicationLine.ChangeTracker.ChangeTrackingEnabled) Then
                    Me.tblOnlineApplicationLine.StartTracking()
                End If
            End If
        End If
    End Sub
#End Region

End Class
End Namespace
