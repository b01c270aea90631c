' Holds one record as a serializable entity that tracks its own changes. It carries scalar values,
' foreign-key values, references to single related entities and two child collections, and keeps
' both sides of every association in step. Scalar setters store the old value in the shared
' ObjectChangeTracker and raise PropertyChanged, which also marks the object Modified. Reference
' setters swap the field and call a Fixup method that moves this object between the related
' entities' tblGroupMembers collections, copies the related key into the matching foreign-key
' property and records the old reference. While deserializing, the IsDeserializing flag turns off
' all fixup, and tracking is switched on when deserialization ends.
Imports System
Imports System.Collections.Generic
Imports System.Collections.Specialized
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports Tortenix.DataObject.Models

Namespace Models
''' <summary>
''' IsReference:=True makes the serializer write each object once and refer back to it afterwards,
''' so the two-way links to related entities and their collections do not recurse. The KnownType
''' list lets those related types appear in the navigation members.
''' </summary>
<Serializable>
<DataContract(IsReference:=True), KnownType(GetType(tblBillingType)), KnownType(GetType(tblCoachRoute)), KnownType(GetType(tblCoachRouteStop)), KnownType(GetType(tblLeaveReason)), KnownType(GetType(tblResourceHireLoan)), KnownType(GetType(tblGroupMemberBillingPeriod)), KnownType(GetType(tblGroup)), KnownType(GetType(tblGroupWaitingList)), KnownType(GetType(tblPupil)), KnownType(GetType(tblSubject))> _
Public Class tblGroupMember
    Implements IObjectWithChangeTracker, INotifyPropertyChanged

    ''' <summary>
    ''' Every assignment goes through its property setter, so any value that differs from the
    ''' field's current value is recorded as an original value and raises PropertyChanged. The key
    ''' is assigned first and goes through the same key-change check as any later assignment.
    ''' </summary>
    Public Sub New()
        Me.GroupMemberID = Global.System.Guid.NewGuid()
        Me.Part = ""
        ' StartDate defaults to the local date and time at construction, time of day included.
        Me.StartDate = DateTime.Now
        Me.FinishDate = Nothing
        Me.Notes = ""
        Me.GroupId = Nothing
        Me.PupilId = Nothing
        Me.Subject = Nothing
        Me.LeaveReason = Nothing
        Me.HireID = Nothing
        Me.PaidByDirectDebit = False
        Me.CoachRoute = Nothing
        Me.CoachRouteStop = Nothing
    End Sub

    ''' <summary>
    ''' LeaveReasonDsc, PayerName, PupilFirstName and PupilLastName are plain data members. Setting
    ''' them records no original value, raises no PropertyChanged and leaves the tracker state as it
    ''' is, and GetDataboundProperties leaves them out.
    ''' </summary>
    Private _LeaveReasonDsc As String
    <DataMember()>
    Public Property LeaveReasonDsc As String
        Get
            Return _LeaveReasonDsc
        End Get
        Set(value As String)
            _LeaveReasonDsc = value
        End Set
    End Property
    Private _PayerName As String
    <DataMember()>
    Public Property PayerName As String
        Get
            Return _PayerName
        End Get
        Set(value As String)
            _PayerName = value
        End Set
    End Property

    Private _PupilFirstName As String
    <DataMember()>
    Public Property PupilFirstName As String
        Get
            Return _PupilFirstName
        End Get
        Set(value As String)
            _PupilFirstName = value
        End Set
    End Property

    Private _PupilLastName As String
    <DataMember()>
    Public Property PupilLastName As String
        Get
            Return _PupilLastName
        End Get
        Set(value As String)
            _PupilLastName = value
        End Set
    End Property

#Region "EntityKeyMethods"
    ''' <summary>
    ''' Returns the backing field directly, so the key is read without going through the
    ''' GroupMemberID property.
    ''' </summary>
    Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
        Return _groupMemberID
    End Function

    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        Return "Group Member"
    End Function

    ''' <summary>
    ''' A new list is built on every call, so callers may change it freely. It names the scalar and
    ''' foreign-key properties, BillingType included, but not GroupMemberID, the navigation
    ''' properties or the four descriptive strings.
    ''' </summary>
    Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        Dim strProperties As New List(Of String)
        strProperties.Add("Part")
        strProperties.Add("StartDate")
        strProperties.Add("FinishDate")
        strProperties.Add("Notes")
        strProperties.Add("GroupId")
        strProperties.Add("PupilId")
        strProperties.Add("Subject")
        strProperties.Add("LeaveReason")
        strProperties.Add("HireID")
        strProperties.Add("PaidByDirectDebit")
        strProperties.Add("CoachRoute")
        strProperties.Add("CoachRouteStop")
        strProperties.Add("BillingType")
        Return strProperties
    End Function

    ''' <summary>
    ''' Maps a foreign-key property name to the type of entity it refers to. Matching is
    ''' case-insensitive through ToLower, so "GroupId" and "groupid" both give tblGroup, and
    ''' "hireid" gives tblResourceHireLoan. Any other name, including scalars such as "Part",
    ''' returns Nothing, and a Nothing argument throws when ToLower is called on it.
    ''' </summary>
    Public Function GetParentEntityType(ForeignKeyPropertyName As String) As System.Type Implements IObjectWithChangeTracker.GetParentEntityType
        Select Case ForeignKeyPropertyName.ToLower
            Case "billingtype"
                Return GetType(tblBillingType)
            Case "coachroute"
                Return GetType(tblCoachRoute)
            Case "coachroutestop"
                Return GetType(tblCoachRouteStop)
            Case "leavereason"
                Return GetType(tblLeaveReason)
            Case "hireid"
                Return GetType(tblResourceHireLoan)
            Case "groupid"
                Return GetType(tblGroup)
            Case "pupilid"
                Return GetType(tblPupil)
            Case "subject"
                Return GetType(tblSubject)
            Case Else
                Return Nothing
        End Select
    End Function

    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return "tblGroupMembers"
    End Function

    ''' <summary>
    ''' Select Case on GetType() matches exact runtime types, so a subclass of either child type
    ''' reaches Case Else and gives False. A successful Add raises CollectionChanged, and the fixup
    ''' handler then sets the child's back-reference to this object.
    ''' </summary>
    Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
        Select Case Entity.GetType()
            Case GetType(tblGroupMemberBillingPeriod)
                Me.tblGroupMemberBillingPeriods.Add(CType(Entity, tblGroupMemberBillingPeriod))
                Return True
            Case GetType(tblGroupWaitingList)
                Me.tblGroupWaitingLists.Add(CType(Entity, tblGroupWaitingList))
                Return True
            Case Else
                Return False
        End Select
    End Function
    ''' <summary>
    ''' True only means the type matched. The result of Remove is discarded, so an item that was
    ''' never in the collection still returns True.
    ''' </summary>
    Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
        Select Case Entity.GetType()
            Case GetType(tblGroupMemberBillingPeriod)
                Me.tblGroupMemberBillingPeriods.Remove(CType(Entity, tblGroupMemberBillingPeriod))
                Return True
            Case GetType(tblGroupWaitingList)
                Me.tblGroupWaitingLists.Remove(CType(Entity, tblGroupWaitingList))
                Return True
            Case Else
                Return False
        End Select
    End Function
    ''' <summary>
    ''' Makes a deep copy by writing this object with DataContractSerializer into memory and reading
    ''' it back. Related entities reached through data-member navigation properties are copied along
    ''' with it. OnDeserializedMethod runs on the copy, so the copy ends with tracking enabled.
    ''' </summary>
    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
        Dim ser = New Runtime.Serialization.DataContractSerializer(GetType(tblGroupMember))
        Using st As New IO.MemoryStream
            ser.WriteObject(st, Me)
            ' Rewinds to the start of the stream, otherwise ReadObject would begin reading at the
            ' end of what was just written.
            st.Position = 0
            Return CType(ser.ReadObject(st), tblGroupMember)
        End Using
    End Function
#End Region

#Region "Primitive Properties"

    <DataMember()>
    Public Property GroupMemberID As Global.System.Guid
        Get
            Return _groupMemberID
        End Get
        Set(value as Global.System.Guid)
            ' Object.Equals boxes both Guids and compares them by value, so assigning the current
            ' key again does nothing and never throws.
            If Not Object.Equals(_groupMemberID, value) Then
                ' The key may change only while tracking is off, as between OnDeserializing and
                ' OnDeserialized, or while the object is in the Added state. Unlike the other
                ' setters, no original value is recorded for the key.
                If (ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added) Then
                    Throw New InvalidOperationException("The property 'GroupMemberID' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If

                _groupMemberID = value
                OnPropertyChanged("GroupMemberID")
            End If
        End Set
    End Property
    Private _groupMemberID As Global.System.Guid


    <DataMember()>
    Public Property Part As String
        Get
            Return _part
        End Get
        Set(value as String)
            ' Scalar setter pattern: only a real change records anything. The old value is stored
            ' under the property name before the field is overwritten (doing these in the other
            ' order would record the new value), and OnPropertyChanged then updates the state.
            If Not Object.Equals(_part, value) Then
                ChangeTracker.RecordOriginalValue("Part", _part)
                _part = value
                OnPropertyChanged("Part")
            End If
        End Set
    End Property
    Private _part As String

    <DataMember()>
    Public Property StartDate As Date
        Get
            Return _startDate
        End Get
        Set(value as Date)
            ' Date is a value type, so both values are boxed and compared by value, and setting
            ' the same moment again is skipped.
            If Not Object.Equals(_startDate, value) Then
                ChangeTracker.RecordOriginalValue("StartDate", _startDate)
                _startDate = value
                OnPropertyChanged("StartDate")
            End If
        End Set
    End Property
    Private _startDate As Date

    <DataMember()>
    Public Property FinishDate As Global.System.Nullable(of Date)
        Get
            Return _finishDate
        End Get
        Set(value as Global.System.Nullable(of Date))
            ' A Nullable with no value boxes to Nothing, so assigning Nothing to an empty
            ' FinishDate compares equal and nothing is recorded.
            If Not Object.Equals(_finishDate, value) Then
                ChangeTracker.RecordOriginalValue("FinishDate", _finishDate)
                _finishDate = value
                OnPropertyChanged("FinishDate")
            End If
        End Set
    End Property
    Private _finishDate As Global.System.Nullable(of Date)

    <DataMember()>
    Public Property Notes As String
        Get
            Return _notes
        End Get
        Set(value as String)
            If Not Object.Equals(_notes, value) Then
                ChangeTracker.RecordOriginalValue("Notes", _notes)
                _notes = value
                OnPropertyChanged("Notes")
            End If
        End Set
    End Property
    Private _notes As String

    <DataMember()>
    Public Property GroupId As Global.System.Guid
        Get
            Return _groupId
        End Get
        Set(value as Global.System.Guid)
            ' Foreign-key setter pattern: if an attached tblGroup carries a different key, the
            ' reference is dropped, and FixuptblGroup removes this object from that group's
            ' tblGroupMembers. Example: tblGroup has GroupId G1 and G2 is assigned. The reference
            ' becomes Nothing, the old group loses this member, and _groupId then becomes G2. The
            ' check is skipped during deserialization because keys and references arrive in no
            ' fixed order.
            If Not Object.Equals(_groupId, value) Then
                ChangeTracker.RecordOriginalValue("GroupId", _groupId)
                If Not IsDeserializing Then
                    If Me.tblGroup IsNot Nothing AndAlso Not Object.Equals(Me.tblGroup.GroupId, value) Then
                        Me.tblGroup = Nothing
                    End If
                End If
                _groupId = value
                OnPropertyChanged("GroupId")
            End If
        End Set
    End Property
    Private _groupId As Global.System.Guid

    <DataMember()>
    Public Property PupilId As Global.System.Guid
        Get
            Return _pupilId
        End Get
        Set(value as Global.System.Guid)
            If Not Object.Equals(_pupilId, value) Then
                ChangeTracker.RecordOriginalValue("PupilId", _pupilId)
                If Not IsDeserializing Then
                    ' The comparison uses the related entity's PupilID member, not PupilId.
                    If Me.tblPupil IsNot Nothing AndAlso Not Object.Equals(Me.tblPupil.PupilID, value) Then
                        Me.tblPupil = Nothing
                    End If
                End If
                _pupilId = value
                OnPropertyChanged("PupilId")
            End If
        End Set
    End Property
    Private _pupilId As Global.System.Guid

    <DataMember()>
    Public Property [Subject] As Global.System.Guid
        Get
            Return _subject
        End Get
        Set(value as Global.System.Guid)
            If Not Object.Equals(_subject, value) Then
                ChangeTracker.RecordOriginalValue("Subject", _subject)
                If Not IsDeserializing Then
                    ' Reading Me.tblSubject here is a read of the reference property. It happens
                    ' before _subject changes, so the comparison is against the key the reference
                    ' already holds.
                    If Me.tblSubject IsNot Nothing AndAlso Not Object.Equals(Me.tblSubject.Subject, value) Then
                        Me.tblSubject = Nothing
                    End If
                End If
                _subject = value
                OnPropertyChanged("Subject")
            End If
        End Set
    End Property
    Private _subject As Global.System.Guid

    <DataMember()>
    Public Property LeaveReason As Global.System.Nullable(of Global.System.Guid)
        Get
            Return _leaveReason
        End Get
        Set(value as Global.System.Nullable(of Global.System.Guid))
            If Not Object.Equals(_leaveReason, value) Then
                ChangeTracker.RecordOriginalValue("LeaveReason", _leaveReason)
                If Not IsDeserializing Then
                    ' A mismatch also covers clearing: assigning Nothing while a tblLeaveReason
                    ' with a key is attached drops that reference.
                    If Me.tblLeaveReason IsNot Nothing AndAlso Not Object.Equals(Me.tblLeaveReason.LeaveReason, value) Then
                        Me.tblLeaveReason = Nothing
                    End If
                End If
                _leaveReason = value
                OnPropertyChanged("LeaveReason")
            End If
        End Set
    End Property
    Private _leaveReason As Global.System.Nullable(of Global.System.Guid)

    <DataMember()>
    Public Property HireID As Global.System.Nullable(of Global.System.Guid)
        Get
            Return _hireID
        End Get
        Set(value as Global.System.Nullable(of Global.System.Guid))
            If Not Object.Equals(_hireID, value) Then
                ChangeTracker.RecordOriginalValue("HireID", _hireID)
                If Not IsDeserializing Then
                    ' HireID links to tblResourceHireLoan, the same pairing GetParentEntityType
                    ' returns for "hireid".
                    If Me.tblResourceHireLoan IsNot Nothing AndAlso Not Object.Equals(Me.tblResourceHireLoan.HireID, value) Then
                        Me.tblResourceHireLoan = Nothing
                    End If
                End If
                _hireID = value
                OnPropertyChanged("HireID")
            End If
        End Set
    End Property
    Private _hireID As Global.System.Nullable(of Global.System.Guid)

    <DataMember()>
    Public Property PaidByDirectDebit As Boolean
        Get
            Return _paidByDirectDebit
        End Get
        Set(value as Boolean)
            ' A plain scalar with no related entity, so only the original value and the state are
            ' updated.
            If Not Object.Equals(_paidByDirectDebit, value) Then
                ChangeTracker.RecordOriginalValue("PaidByDirectDebit", _paidByDirectDebit)
                _paidByDirectDebit = value
                OnPropertyChanged("PaidByDirectDebit")
            End If
        End Set
    End Property
    Private _paidByDirectDebit As Boolean

    <DataMember()>
    Public Property CoachRoute As Global.System.Nullable(of Global.System.Guid)
        Get
            Return _coachRoute
        End Get
        Set(value as Global.System.Nullable(of Global.System.Guid))
            If Not Object.Equals(_coachRoute, value) Then
                ChangeTracker.RecordOriginalValue("CoachRoute", _coachRoute)
                ' Dropping tblCoachRoute runs FixuptblCoachRoute with skipKeys False, and that
                ' sets CoachRoute to Nothing through this same setter before the outer assignment
                ' finishes. Example: the field holds C1 and C2 is assigned. The inner call records
                ' C1 again and sets the field to Nothing, raising PropertyChanged, and the outer
                ' code then stores C2. The final value is C2, after two PropertyChanged events for
                ' CoachRoute.
                If Not IsDeserializing Then
                    If Me.tblCoachRoute IsNot Nothing AndAlso Not Object.Equals(Me.tblCoachRoute.CoachRoute, value) Then
                        Me.tblCoachRoute = Nothing
                    End If
                End If
                _coachRoute = value
                OnPropertyChanged("CoachRoute")
            End If
        End Set
    End Property
    Private _coachRoute As Global.System.Nullable(of Global.System.Guid)

    <DataMember()>
    Public Property CoachRouteStop As Global.System.Nullable(of Global.System.Guid)
        Get
            Return _coachRouteStop
        End Get
        Set(value as Global.System.Nullable(of Global.System.Guid))
            If Not Object.Equals(_coachRouteStop, value) Then
                ChangeTracker.RecordOriginalValue("CoachRouteStop", _coachRouteStop)
                ' Same two-step path as CoachRoute: clearing tblCoachRouteStop first sets this key
                ' to Nothing, and the new value is then written over it.
                If Not IsDeserializing Then
                    If Me.tblCoachRouteStop IsNot Nothing AndAlso Not Object.Equals(Me.tblCoachRouteStop.CoachRouteStop, value) Then
                        Me.tblCoachRouteStop = Nothing
                    End If
                End If
                _coachRouteStop = value
                OnPropertyChanged("CoachRouteStop")
            End If
        End Set
    End Property
    Private _coachRouteStop As Global.System.Nullable(of Global.System.Guid)

    <DataMember()>
    Public Property BillingType As Global.System.Guid
        Get
            Return _billingType
        End Get
        Set(value as Global.System.Guid)
            ' BillingType is not set in the constructor, so it starts at the field's default. The
            ' first real assignment records that default as the original value.
            If Not Object.Equals(_billingType, value) Then
                ChangeTracker.RecordOriginalValue("BillingType", _billingType)
                If Not IsDeserializing Then
                    If Me.tblBillingType IsNot Nothing AndAlso Not Object.Equals(Me.tblBillingType.BillingType, value) Then
                        Me.tblBillingType = Nothing
                    End If
                End If
                _billingType = value
                OnPropertyChanged("BillingType")
            End If
        End Set
    End Property
    Private _billingType As Global.System.Guid

#End Region

#Region "Navigation Properties"

    <DataMember()>
    Public Property tblBillingType As tblBillingType
        Get
            Return _tblBillingType
        End Get
        Set(value As tblBillingType)
            ' Navigation setter pattern: ReferenceEquals means only a different instance counts as
            ' a change. The field is updated before the Fixup call so that Fixup sees the new
            ' parent through the property and the old one through previousValue. The state is not
            ' set to Modified here; the relationship change is recorded through OriginalValues
            ' inside Fixup.
            If Not ReferenceEquals(_tblBillingType, value) Then
                Dim previousValue As tblBillingType = _tblBillingType
                _tblBillingType = value
                FixuptblBillingType(previousValue)
                OnNavigationPropertyChanged("tblBillingType")
            End If
        End Set
    End Property
    Private _tblBillingType As tblBillingType

    <DataMember()>
    Public Property tblCoachRoute As tblCoachRoute
        Get
            Return _tblCoachRoute
        End Get
        Set(value As tblCoachRoute)
            If Not ReferenceEquals(_tblCoachRoute, value) Then
                Dim previousValue As tblCoachRoute = _tblCoachRoute
                _tblCoachRoute = value
                FixuptblCoachRoute(previousValue)
                OnNavigationPropertyChanged("tblCoachRoute")
            End If
        End Set
    End Property
    Private _tblCoachRoute As tblCoachRoute

    <DataMember()>
    Public Property tblCoachRouteStop As tblCoachRouteStop
        Get
            Return _tblCoachRouteStop
        End Get
        Set(value As tblCoachRouteStop)
            If Not ReferenceEquals(_tblCoachRouteStop, value) Then
                Dim previousValue As tblCoachRouteStop = _tblCoachRouteStop
                _tblCoachRouteStop = value
                FixuptblCoachRouteStop(previousValue)
                OnNavigationPropertyChanged("tblCoachRouteStop")
            End If
        End Set
    End Property
    Private _tblCoachRouteStop As tblCoachRouteStop

    <DataMember()>
    Public Property tblLeaveReason As tblLeaveReason
        Get
            Return _tblLeaveReason
        End Get
        Set(value As tblLeaveReason)
            If Not ReferenceEquals(_tblLeaveReason, value) Then
                Dim previousValue As tblLeaveReason = _tblLeaveReason
                _tblLeaveReason = value
                FixuptblLeaveReason(previousValue)
                OnNavigationPropertyChanged("tblLeaveReason")
            End If
        End Set
    End Property
    Private _tblLeaveReason As tblLeaveReason

    <DataMember()>
    Public Property tblResourceHireLoan As tblResourceHireLoan
        Get
            Return _tblResourceHireLoan
        End Get
        Set(value As tblResourceHireLoan)
            If Not ReferenceEquals(_tblResourceHireLoan, value) Then
                Dim previousValue As tblResourceHireLoan = _tblResourceHireLoan
                _tblResourceHireLoan = value
                FixuptblResourceHireLoan(previousValue)
                OnNavigationPropertyChanged("tblResourceHireLoan")
            End If
        End Set
    End Property
    Private _tblResourceHireLoan As tblResourceHireLoan

    <DataMember()>
    Public Property tblGroupMemberBillingPeriods As TrackableCollection(Of tblGroupMemberBillingPeriod)
        Get
            ' Created on first read and hooked to its fixup handler, so the getter never returns
            ' Nothing and ClearNavigationProperties can call Clear without a check.
            If _tblGroupMemberBillingPeriods Is Nothing Then
                _tblGroupMemberBillingPeriods = New TrackableCollection(Of tblGroupMemberBillingPeriod)
                AddHandler _tblGroupMemberBillingPeriods.CollectionChanged, New NotifyCollectionChangedEventHandler(AddressOf FixuptblGroupMemberBillingPeriods)
            End If
            Return _tblGroupMemberBillingPeriods
        End Get
        Set(value As TrackableCollection(Of tblGroupMemberBillingPeriod))
            ' Replacing the whole collection is allowed only while tracking is off, which is the
            ' case during deserialization. The handler is taken off the old collection and put on
            ' the new one, so only the current collection fixes up this object. RemoveHandler with
            ' a new delegate works because delegates to the same method on the same instance
            ' compare equal.
            If Not ReferenceEquals(_tblGroupMemberBillingPeriods, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblGroupMemberBillingPeriods IsNot Nothing Then
                    RemoveHandler _tblGroupMemberBillingPeriods.CollectionChanged, New NotifyCollectionChangedEventHandler(AddressOf FixuptblGroupMemberBillingPeriods)
                End If
                _tblGroupMemberBillingPeriods = value
                If _tblGroupMemberBillingPeriods IsNot Nothing Then
                    AddHandler _tblGroupMemberBillingPeriods.CollectionChanged, New NotifyCollectionChangedEventHandler(AddressOf FixuptblGroupMemberBillingPeriods)
                End If
                OnNavigationPropertyChanged("tblGroupMemberBillingPeriods")
            End If
        End Set
    End Property
    Private _tblGroupMemberBillingPeriods As TrackableCollection(Of tblGroupMemberBillingPeriod)

    <DataMember()>
    Public Property tblGroup As tblGroup
        Get
            Return _tblGroup
        End Get
        Set(value As tblGroup)
            If Not ReferenceEquals(_tblGroup, value) Then
                Dim previousValue As tblGroup = _tblGroup
                _tblGroup = value
                FixuptblGroup(previousValue)
                OnNavigationPropertyChanged("tblGroup")
            End If
        End Set
    End Property
    Private _tblGroup As tblGroup

    <DataMember()>
    Public Property tblGroupWaitingLists As TrackableCollection(Of tblGroupWaitingList)
        Get
            ' Same lazy creation as tblGroupMemberBillingPeriods, with FixuptblGroupWaitingLists
            ' as the handler.
            If _tblGroupWaitingLists Is Nothing Then
                _tblGroupWaitingLists = New TrackableCollection(Of tblGroupWaitingList)
                AddHandler _tblGroupWaitingLists.CollectionChanged, New NotifyCollectionChangedEventHandler(AddressOf FixuptblGroupWaitingLists)
            End If
            Return _tblGroupWaitingLists
        End Get
        Set(value As TrackableCollection(Of tblGroupWaitingList))
            ' Same rule as the other collection: replacing it throws while tracking is enabled,
            ' and the handler moves with the collection.
            If Not ReferenceEquals(_tblGroupWaitingLists, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblGroupWaitingLists IsNot Nothing Then
                    RemoveHandler _tblGroupWaitingLists.CollectionChanged, New NotifyCollectionChangedEventHandler(AddressOf FixuptblGroupWaitingLists)
                End If
                _tblGroupWaitingLists = value
                If _tblGroupWaitingLists IsNot Nothing Then
                    AddHandler _tblGroupWaitingLists.CollectionChanged, New NotifyCollectionChangedEventHandler(AddressOf FixuptblGroupWaitingLists)
                End If
                OnNavigationPropertyChanged("tblGroupWaitingLists")
            End If
        End Set
    End Property
    Private _tblGroupWaitingLists As TrackableCollection(Of tblGroupWaitingList)

    <DataMember()>
    Public Property tblPupil As tblPupil
        Get
            Return _tblPupil
        End Get
        Set(value As tblPupil)
            ' On a new pupil, FixuptblPupil adds this object to its tblGroupMembers and copies its
            ' PupilID into PupilId. Setting Nothing leaves PupilId unchanged.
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

#End Region

#Region "ChangeTracking"

    ''' <summary>
    ''' Added and Deleted are left as they are, so a pending insert or delete stays as it is. Any
    ''' other state becomes Modified when a scalar changes.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanged(propertyName As String)
        If (ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted) Then
            ChangeTracker.State = ObjectState.Modified
        End If
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub
    ''' <summary>
    ''' Only notifies; a reference change alone does not alter the object state.
    ''' </summary>
    Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    ''' <summary>
    ''' Created on first read and subscribed to ObjectStateChanging, so a move to Deleted always
    ''' reaches HandleObjectStateChanging. The setter moves that subscription from the old tracker
    ''' to the new one. Setting Nothing leaves no tracker, and the next read creates a fresh one.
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
    ''' NonSerialized only affects formatter-based serialization. DataContractSerializer reaches the
    ''' tracker through the DataMember-marked ChangeTracker property.
    ''' </summary>
    <NonSerialized()>
    Private _changeTracker As ObjectChangeTracker

    ''' <summary>
    ''' Before the state becomes Deleted, all references and child collections are cleared. Through
    ''' the fixup methods this removes the object from related collections and detaches its
    ''' children.
    ''' </summary>
    Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
        If (e.NewState = ObjectState.Deleted) Then
            ClearNavigationProperties()
        End If
    End Sub

    Protected Property IsDeserializing As Boolean
        Get
            Return _isDeserializing
        End Get
        Private Set(value As Boolean)
            _isDeserializing = value
        End Set
    End Property
    Private _isDeserializing As Boolean

    ''' <summary>
    ''' Runs before any member is filled in. The flag makes every Fixup return at once and makes the
    ''' foreign-key setters skip the reference check, so the serialized graph is rebuilt exactly as
    ''' written.
    ''' </summary>
    <OnDeserializing()>
    Public Sub OnDeserializingMethod(context As StreamingContext)
        IsDeserializing = True
    End Sub

    ''' <summary>
    ''' Runs after all members are set. From here on the restored object, including each copy made
    ''' by Clone, records its changes.
    ''' </summary>
    <OnDeserialized()>
    Public Sub OnDeserializedMethod(context As StreamingContext)
        IsDeserializing = False
        ChangeTracker.ChangeTrackingEnabled = True
    End Sub

    ''' <summary>
    ''' Each reference set to Nothing runs its Fixup. CoachRoute, CoachRouteStop, LeaveReason and
    ''' HireID are set to Nothing as a result, while BillingType, GroupId, PupilId and Subject keep
    ''' their values because their Fixup methods have no clearing branch. The collections are
    ''' emptied in place, because replacing them throws while tracking is enabled.
    ''' </summary>
    Protected Overridable Sub ClearNavigationProperties()
        Me.tblBillingType = Nothing
        Me.tblCoachRoute = Nothing
        Me.tblCoachRouteStop = Nothing
        Me.tblLeaveReason = Nothing
        Me.tblResourceHireLoan = Nothing
        Me.tblGroupMemberBillingPeriods.Clear()
        Me.tblGroup = Nothing
        Me.tblGroupWaitingLists.Clear()
        Me.tblPupil = Nothing
        Me.tblSubject = Nothing
    End Sub

#End Region

#Region "Association Fixup"

    ''' <summary>
    ''' Removes this object from the old parent's tblGroupMembers and adds it to the new parent's.
    ''' The Contains check avoids a duplicate when the parent side started the change. The parent's
    ''' key is then copied into BillingType. Clearing the reference leaves BillingType unchanged.
    ''' </summary>
    Private Sub FixuptblBillingType(previousValue As tblBillingType)
        If IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblGroupMembers.Contains(Me) Then
            previousValue.tblGroupMembers.Remove(Me)
        End If

        If Me.tblBillingType IsNot Nothing Then
            If Not Me.tblBillingType.tblGroupMembers.Contains(Me) Then
                Me.tblBillingType.tblGroupMembers.Add(Me)
            End If
            BillingType = Me.tblBillingType.BillingType
        End If

        ' If the recorded original reference is the one now set again, the change has been undone
        ' and the entry is removed; otherwise the previous reference is recorded. Example: A to B
        ' records A, and B back to A finds A stored and removes the entry. A newly attached parent
        ' is then started tracking so it joins the tracked graph.
        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblBillingType") AndAlso ChangeTracker.OriginalValues("tblBillingType") Is Me.tblBillingType Then
                ChangeTracker.OriginalValues.Remove("tblBillingType")
            Else
                ChangeTracker.RecordOriginalValue("tblBillingType", previousValue)
            End If
            If Me.tblBillingType IsNot Nothing AndAlso Not Me.tblBillingType.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblBillingType.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Every call here passes no skipKeys, so it is False and clearing the reference also sets
    ''' CoachRoute to Nothing.
    ''' </summary>
    Private Sub FixuptblCoachRoute(previousValue As tblCoachRoute, Optional skipKeys As Boolean = False)
        If IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblGroupMembers.Contains(Me) Then
            previousValue.tblGroupMembers.Remove(Me)
        End If

        If Me.tblCoachRoute IsNot Nothing Then
            If Not Me.tblCoachRoute.tblGroupMembers.Contains(Me) Then
                Me.tblCoachRoute.tblGroupMembers.Add(Me)
            End If
            ' Goes through the CoachRoute setter, which records the original, raises
            ' PropertyChanged and keeps the reference because its key now matches.
            CoachRoute = Me.tblCoachRoute.CoachRoute
        ElseIf Not skipKeys Then
            CoachRoute = Nothing
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblCoachRoute") AndAlso ChangeTracker.OriginalValues("tblCoachRoute") Is Me.tblCoachRoute Then
                ChangeTracker.OriginalValues.Remove("tblCoachRoute")
            Else
                ChangeTracker.RecordOriginalValue("tblCoachRoute", previousValue)
            End If
            If Me.tblCoachRoute IsNot Nothing AndAlso Not Me.tblCoachRoute.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblCoachRoute.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same steps as FixuptblCoachRoute. Clearing tblCoachRouteStop also sets CoachRouteStop to
    ''' Nothing, so both references to the route can be cleared independently.
    ''' </summary>
    Private Sub FixuptblCoachRouteStop(previousValue As tblCoachRouteStop, Optional skipKeys As Boolean = False)
        If IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblGroupMembers.Contains(Me) Then
            previousValue.tblGroupMembers.Remove(Me)
        End If

        If Me.tblCoachRouteStop IsNot Nothing Then
            If Not Me.tblCoachRouteStop.tblGroupMembers.Contains(Me) Then
                Me.tblCoachRouteStop.tblGroupMembers.Add(Me)
            End If
            CoachRouteStop = Me.tblCoachRouteStop.CoachRouteStop
        ElseIf Not skipKeys Then
            CoachRouteStop = Nothing
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblCoachRouteStop") AndAlso ChangeTracker.OriginalValues("tblCoachRouteStop") Is Me.tblCoachRouteStop Then
                ChangeTracker.OriginalValues.Remove("tblCoachRouteStop")
            Else
                ChangeTracker.RecordOriginalValue("tblCoachRouteStop", previousValue)
            End If
            If Me.tblCoachRouteStop IsNot Nothing AndAlso Not Me.tblCoachRouteStop.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblCoachRouteStop.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same steps. With no skipKeys argument, clearing the reference sets LeaveReason to Nothing,
    ''' and the LeaveReason setter records that change.
    ''' </summary>
    Private Sub FixuptblLeaveReason(previousValue As tblLeaveReason, Optional skipKeys As Boolean = False)
        If IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblGroupMembers.Contains(Me) Then
            previousValue.tblGroupMembers.Remove(Me)
        End If

        If Me.tblLeaveReason IsNot Nothing Then
            If Not Me.tblLeaveReason.tblGroupMembers.Contains(Me) Then
                Me.tblLeaveReason.tblGroupMembers.Add(Me)
            End If
            LeaveReason = Me.tblLeaveReason.LeaveReason
        ElseIf Not skipKeys Then
            LeaveReason = Nothing
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblLeaveReason") AndAlso ChangeTracker.OriginalValues("tblLeaveReason") Is Me.tblLeaveReason Then
                ChangeTracker.OriginalValues.Remove("tblLeaveReason")
            Else
                ChangeTracker.RecordOriginalValue("tblLeaveReason", previousValue)
            End If
            If Me.tblLeaveReason IsNot Nothing AndAlso Not Me.tblLeaveReason.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblLeaveReason.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same steps, keyed on HireID. Clearing tblResourceHireLoan sets HireID to Nothing.
    ''' </summary>
    Private Sub FixuptblResourceHireLoan(previousValue As tblResourceHireLoan, Optional skipKeys As Boolean = False)
        If IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblGroupMembers.Contains(Me) Then
            previousValue.tblGroupMembers.Remove(Me)
        End If

        If Me.tblResourceHireLoan IsNot Nothing Then
            If Not Me.tblResourceHireLoan.tblGroupMembers.Contains(Me) Then
                Me.tblResourceHireLoan.tblGroupMembers.Add(Me)
            End If
            HireID = Me.tblResourceHireLoan.HireID
        ElseIf Not skipKeys Then
            HireID = Nothing
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblResourceHireLoan") AndAlso ChangeTracker.OriginalValues("tblResourceHireLoan") Is Me.tblResourceHireLoan Then
                ChangeTracker.OriginalValues.Remove("tblResourceHireLoan")
            Else
                ChangeTracker.RecordOriginalValue("tblResourceHireLoan", previousValue)
            End If
            If Me.tblResourceHireLoan IsNot Nothing AndAlso Not Me.tblResourceHireLoan.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblResourceHireLoan.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Has no skipKeys branch: setting tblGroup to Nothing removes this object from the old group
    ''' but keeps GroupId.
    ''' </summary>
    Private Sub FixuptblGroup(previousValue As tblGroup)
        If IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblGroupMembers.Contains(Me) Then
            previousValue.tblGroupMembers.Remove(Me)
        End If

        If Me.tblGroup IsNot Nothing Then
            If Not Me.tblGroup.tblGroupMembers.Contains(Me) Then
                Me.tblGroup.tblGroupMembers.Add(Me)
            End If
            ' Goes through the GroupId setter. tblGroup already carries this key, so that setter
            ' keeps the reference.
            GroupId = Me.tblGroup.GroupId
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblGroup") AndAlso ChangeTracker.OriginalValues("tblGroup") Is Me.tblGroup Then
                ChangeTracker.OriginalValues.Remove("tblGroup")
            Else
                ChangeTracker.RecordOriginalValue("tblGroup", previousValue)
            End If
            If Me.tblGroup IsNot Nothing AndAlso Not Me.tblGroup.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblGroup.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same steps as FixuptblGroup. Clearing keeps PupilId, and attaching copies the parent's
    ''' PupilID.
    ''' </summary>
    Private Sub FixuptblPupil(previousValue As tblPupil)
        If IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblGroupMembers.Contains(Me) Then
            previousValue.tblGroupMembers.Remove(Me)
        End If

        If Me.tblPupil IsNot Nothing Then
            If Not Me.tblPupil.tblGroupMembers.Contains(Me) Then
                Me.tblPupil.tblGroupMembers.Add(Me)
            End If
            PupilId = Me.tblPupil.PupilID
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblPupil") AndAlso ChangeTracker.OriginalValues("tblPupil") Is Me.tblPupil Then
                ChangeTracker.OriginalValues.Remove("tblPupil")
            Else
                ChangeTracker.RecordOriginalValue("tblPupil", previousValue)
            End If
            If Me.tblPupil IsNot Nothing AndAlso Not Me.tblPupil.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblPupil.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same steps. The tblSubject member named Subject is copied into this object's Subject key.
    ''' </summary>
    Private Sub FixuptblSubject(previousValue As tblSubject)
        If IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblGroupMembers.Contains(Me) Then
            previousValue.tblGroupMembers.Remove(Me)
        End If

        If Me.tblSubject IsNot Nothing Then
            If Not Me.tblSubject.tblGroupMembers.Contains(Me) Then
                Me.tblSubject.tblGroupMembers.Add(Me)
            End If
            Subject = Me.tblSubject.Subject
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblSubject") AndAlso ChangeTracker.OriginalValues("tblSubject") Is Me.tblSubject Then
                ChangeTracker.OriginalValues.Remove("tblSubject")
            Else
                ChangeTracker.RecordOriginalValue("tblSubject", previousValue)
            End If
            If Me.tblSubject IsNot Nothing AndAlso Not Me.tblSubject.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblSubject.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' New children get their back-reference set to this object, which lets the child run its own
    ''' fixup. With tracking on, each child is started tracking and the addition is recorded. The
    ''' typed For Each casts each item, so an item of another type throws InvalidCastException.
    ''' </summary>
    Private Sub FixuptblGroupMemberBillingPeriods(sender As Object, e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each newItem As tblGroupMemberBillingPeriod In e.NewItems
                newItem.tblGroupMember = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not newItem.ChangeTracker.ChangeTrackingEnabled Then
                        newItem.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblGroupMemberBillingPeriods", newItem)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each oldItem As tblGroupMemberBillingPeriod In e.OldItems
                ' The back-reference is cleared only if it still points here, so a child already
                ' moved to another parent stays attached to that parent.
                If ReferenceEquals(oldItem.tblGroupMember, Me) Then
                    oldItem.tblGroupMember = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblGroupMemberBillingPeriods", oldItem)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same handling as the billing-period collection, recorded under the name
    ''' "tblGroupWaitingLists".
    ''' </summary>
    Private Sub FixuptblGroupWaitingLists(sender As Object, e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each newItem As tblGroupWaitingList In e.NewItems
                newItem.tblGroupMember = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not newItem.ChangeTracker.ChangeTrackingEnabled Then
                        newItem.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblGroupWaitingLists", newItem)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each oldItem As tblGroupWaitingList In e.OldItems
                ' The same ReferenceEquals guard keeps a waiting-list entry that already moved to
                ' another parent from being detached.
                If ReferenceEquals(oldItem.tblGroupMember, Me) Then
                    oldItem.tblGroupMember = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblGroupWaitingLists", oldItem)
                End If
            Next
        End If
    End Sub

#End Region

End Class
End Namespace
