' Defines the activity plan entity as a self-tracking, data-contract-serializable object with
' scalar key properties, references to parent rows (activity, billing type, provision type, course
' module, group, two contacts and four rate slots) and four child collections. Each tracked scalar
' setter compares old and new values, hands the old value to the shared ObjectChangeTracker, then
' raises PropertyChanged, which also moves the tracker state to Modified. Setting a reference runs
' a Fixup routine that keeps the parent's inverse collection and the matching key property in
' step, and setting a key clears a reference whose key no longer matches. While deserializing, the
' IsDeserializing flag switches this cross-wiring off, and the OnDeserialized hook turns tracking
' on afterwards. The IObjectWithChangeTracker members let generic code read the key, list the
' databound property names, map key names to parent types, and add or remove children by type.
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports System
Imports System.Collections.Generic

Namespace Models
''' <summary>
''' IsReference:=True makes the DataContractSerializer write each object once and point back to it
''' by id, so the cycles formed by references and their inverse collections can be written without
''' looping. The KnownType list names every related entity type that can appear in the serialized
''' graph.
''' </summary>
<Serializable()>
<DataContract(IsReference:=True)>
<KnownType(GetType(tblActivity))>
<KnownType(GetType(tblBillingType))>
<KnownType(GetType(tblCourseModule))>
<KnownType(GetType(tblProvisionType))>
<KnownType(GetType(tblOnlineTuitionLine))>
<KnownType(GetType(tblProvision))>
<KnownType(GetType(tblPupilApplication))>
<KnownType(GetType(tblPupilTuitionDetail))>
<KnownType(GetType(tblActivityRate))>
<KnownType(GetType(tblGroup))>
<KnownType(GetType(tblContact))>
Public Class tblActivityPlan
    Implements IObjectWithChangeTracker, INotifyPropertyChanged
    ''' <summary>
    ''' VenueDsc through CourseID are plain auto-properties. They are serialized but never pass
    ''' through the change tracker, never raise PropertyChanged and are absent from
    ''' GetDataboundProperties, so editing them does not mark the entity Modified.
    ''' </summary>
    <DataMember()>
    Public Property VenueDsc As String
    <DataMember()>
    Public Property VenueRoom As System.Nullable(Of Guid)
    <DataMember()>
    Public Property Summary As String
    <DataMember()>
    Public Property Teachers As String
    <DataMember()>
    Public Property CurrentLessonDay As Integer
    <DataMember()>
    Public Property CurrentDuration As Integer
    <DataMember()>
    Public Property HideActivityPlan As Boolean
    <DataMember()>
    Public Property IsCurrentTeacher As Boolean
    <DataMember()>
    Public Property DiaryMismatch As Boolean
    <DataMember()>
    Public Property CurrentLessonTime As System.Nullable(Of Date)
    <DataMember()>
    Public Property VenueContactCategory As Integer
    <DataMember()>
    Public Property CourseID As System.Nullable(Of Guid)

    ''' <summary>
    ''' Returns the provision with the greatest StartDate, or Nothing when the plan has no
    ''' provisions. The tblProvisions getter creates an empty collection on first read, so the query
    ''' never runs against Nothing.
    ''' </summary>
    Public Function getLatesttblProvision() As tblProvision
        ' OrderByDescending is a stable sort, so ties keep collection order. Example: provisions
        ' starting 1 Mar, 1 May and 1 May (added in that order) return the first 1 May provision
        ' added.
        Return Me.tblProvisions.OrderByDescending(Function(_tblprovision) _tblprovision.StartDate).Select(Function(_tblprovision) _tblprovision).FirstOrDefault
    End Function

    ''' <summary>
    ''' Reads the backing field directly, so the key is returned without going through the property
    ''' getter.
    ''' </summary>
    Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
        Return Me._activityPlan
    End Function

    ''' <summary>
    ''' A fixed label shared by every activity plan instance, not a per-record value.
    ''' </summary>
    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        Return "Activity Plan"
    End Function

    ''' <summary>
    ''' Builds a fresh list on each call, so a caller may modify the result without affecting later
    ''' calls. The 23 names cover every change-tracked scalar property except the ActivityPlan key,
    ''' and none of the untracked auto-properties declared at the top of the class.
    ''' </summary>
    Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        Dim _ContextProperties As New List(Of String)
        _ContextProperties.Add("CustomerContactID")
        _ContextProperties.Add("VenueContactID")
        _ContextProperties.Add("ActivityPlanDsc")
        _ContextProperties.Add("ChargeBasis")
        _ContextProperties.Add("StartDate")
        _ContextProperties.Add("EndDate")
        _ContextProperties.Add("ProvisionType")
        _ContextProperties.Add("BillingType")
        _ContextProperties.Add("Activity")
        _ContextProperties.Add("PublishOnLine")
        _ContextProperties.Add("Frequency")
        _ContextProperties.Add("CustomerOrderNo")
        _ContextProperties.Add("ActivityRate1")
        _ContextProperties.Add("ActivityRate2")
        _ContextProperties.Add("ActivityRate3")
        _ContextProperties.Add("ActivityRate4")
        _ContextProperties.Add("Notes")
        _ContextProperties.Add("YearGroup")
        _ContextProperties.Add("GroupID")
        _ContextProperties.Add("Allowance")
        _ContextProperties.Add("PupilActivity")
        _ContextProperties.Add("CourseModuleID")
        _ContextProperties.Add("AutoDiarise")

        Return _ContextProperties
    End Function

    ''' <summary>
    ''' Matches case-insensitively by lowering the name first, so "GroupID", "groupid" and "GROUPID"
    ''' all return tblGroup. A Nothing name throws a NullReferenceException at ToLower before any
    ''' case is tested.
    ''' </summary>
    Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
        Select Case ForeignKeyPropertyName.ToLower
            Case Is = "activity"
                Return GetType(tblActivity)
            Case Is = "billingtype"
                Return GetType(tblBillingType)
            Case Is = "coursemoduleid"
                Return GetType(tblCourseModule)
            Case Is = "provisiontype"
                Return GetType(tblProvisionType)
            ' The four rate slots are separate keys, but each points at the same parent type, so
            ' all four return tblActivityRate.
            Case Is = "activityrate1"
                Return GetType(tblActivityRate)
            Case Is = "activityrate2"
                Return GetType(tblActivityRate)
            Case Is = "activityrate3"
                Return GetType(tblActivityRate)
            Case Is = "activityrate4"
                Return GetType(tblActivityRate)
            Case Is = "groupid"
                Return GetType(tblGroup)
            ' The customer and venue keys both refer to contact rows, so both map to tblContact.
            Case Is = "customercontactid"
                Return GetType(tblContact)
            Case Is = "venuecontactid"
                Return GetType(tblContact)
        End Select
        ' Reached for any name outside the eleven key names above, for example "Notes" or
        ' "StartDate".
        Return Nothing
    End Function

    ''' <summary>
    ''' A fixed string, returned as written rather than derived from the type name at run time.
    ''' </summary>
    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return "tblActivityPlans"
    End Function

    ''' <summary>
    ''' Dispatches on the exact run-time type, so an instance of a type derived from one of these
    ''' four classes matches no branch and the method returns False. A Nothing Entity throws at
    ''' GetType.
    ''' </summary>
    Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
        Dim _type As Type = Entity.GetType()
        If _type = GetType(tblOnlineTuitionLine) Then
            ' Adding through the collection fires its CollectionChanged handler,
            ' FixuptblOnlineTuitionLines, which points the item back at this plan and records the
            ' addition when tracking is on. The same handler path applies in the three branches
            ' below.
            Me.tblOnlineTuitionLines.Add(CType(Entity, tblOnlineTuitionLine))
            Return True
        End If
        If _type = GetType(tblProvision) Then
            Me.tblProvisions.Add(CType(Entity, tblProvision))
            Return True
        End If
        If _type = GetType(tblPupilApplication) Then
            Me.tblPupilApplications.Add(CType(Entity, tblPupilApplication))
            Return True
        End If
        If _type = GetType(tblPupilTuitionDetail) Then
            Me.tblPupilTuitionDetails.Add(CType(Entity, tblPupilTuitionDetail))
            Return True
        End If
        ' False tells the caller that this entity has no child collection for the given type.
        Return False
    End Function

    ''' <summary>
    ''' Mirrors AddEntityToCollection: it dispatches on the exact type, and removal goes through the
    ''' collection so the matching Fixup handler detaches the item.
    ''' </summary>
    Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
        Dim _type As Type = Entity.GetType()
        If _type = GetType(tblOnlineTuitionLine) Then
            ' The Boolean result of Remove is discarded, so the method returns True for a matching
            ' type even when the item was not in the collection.
            Me.tblOnlineTuitionLines.Remove(CType(Entity, tblOnlineTuitionLine))
            Return True
        End If
        If _type = GetType(tblProvision) Then
            Me.tblProvisions.Remove(CType(Entity, tblProvision))
            Return True
        End If
        If _type = GetType(tblPupilApplication) Then
            Me.tblPupilApplications.Remove(CType(Entity, tblPupilApplication))
            Return True
        End If
        If _type = GetType(tblPupilTuitionDetail) Then
            Me.tblPupilTuitionDetails.Remove(CType(Entity, tblPupilTuitionDetail))
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Deep-copies through a DataContractSerializer round trip in memory. Every reference and child
    ''' collection is a DataMember, so the copy brings along the whole reachable graph of related
    ''' entities, with shared objects kept shared because of IsReference.
    ''' </summary>
    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
        Dim ser As New DataContractSerializer(GetType(tblActivityPlan))
        Using ms As New System.IO.MemoryStream()
            ser.WriteObject(ms, Me)
            ' WriteObject leaves the stream positioned at its end, so the position must be rewound
            ' to zero or ReadObject would find nothing to read.
            ms.Position = 0
            ' ReadObject runs OnDeserializingMethod and OnDeserializedMethod on the new instance,
            ' so the copy comes back with IsDeserializing False and change tracking enabled,
            ' whatever the source's tracking state was.
            Return CType(ser.ReadObject(ms), tblActivityPlan)
        End Using
    End Function

    ''' <summary>
    ''' Assigns defaults through the property setters, so each assignment passes through the same
    ''' equality checks and tracker calls as a later edit. DataContractSerializer does not run this
    ''' constructor, so deserialized instances do not receive these defaults.
    ''' </summary>
    Public Sub New()
        ' A fresh Guid per instance gives every new plan a distinct key before it is ever saved.
        ActivityPlan = System.Guid.NewGuid()
        CustomerContactID = Nothing
        VenueContactID = Nothing
        ActivityPlanDsc = ""
        ChargeBasis = ""
        EndDate = Nothing
        ' DateTime.MinValue equals the default value of _startDate, so the setter's equality check
        ' returns early and no PropertyChanged is raised for this assignment.
        StartDate = System.DateTime.MinValue
        ' For a Guid property, Nothing means Guid.Empty. That equals the field's default, so this
        ' assignment and the ProvisionType and Activity ones return early in their setters and
        ' leave the key empty.
        BillingType = Nothing
        ProvisionType = Nothing
        Activity = Nothing
        PublishOnLine = False
        Frequency = "W"
        CustomerOrderNo = ""
        ActivityRate1 = Nothing
        ActivityRate2 = Nothing
        ActivityRate3 = Nothing
        ActivityRate4 = Nothing
        Notes = ""
        YearGroup = ""
        GroupID = Nothing
        Allowance = False
        PupilActivity = False
        CourseModuleID = Nothing
        ' AutoDiarise is the only Boolean that starts True; PublishOnLine, Allowance and
        ' PupilActivity start False.
        AutoDiarise = True
    End Sub

#Region "Primitive Properties"

    ''' <summary>
    ''' The entity key. Unlike every other tracked property, its setter records no original value,
    ''' because a key change is only allowed before the entity is tracked or while it is in the
    ''' Added state.
    ''' </summary>
    <DataMember()>
    Public Property ActivityPlan As System.Guid
        Get
            Return _activityPlan
        End Get
        Set(value As System.Guid)
            ' Setting the key to its current value returns before the guard, so reassigning the
            ' same Guid never throws even on a tracked, unchanged entity.
            If _activityPlan = value Then
                Return
            End If
            ' Throws for any tracked entity whose state is not Added; an untracked entity or a
            ' newly added one may still receive a different key.
            If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                Throw New InvalidOperationException("The property 'ActivityPlan' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
            End If
            _activityPlan = value
            OnPropertyChanged("ActivityPlan")
        End Set
    End Property
    Private _activityPlan As System.Guid

    ''' <summary>
    ''' Nullable key for the customer contact; it is kept consistent with the
    ''' tblContactByCustomerContactID reference by this setter and by
    ''' FixuptblContactByCustomerContactID.
    ''' </summary>
    <DataMember()>
    Public Property CustomerContactID As System.Nullable(Of Guid)
        Get
            Return _customerContactID
        End Get
        Set(value As System.Nullable(Of Guid))
            ' Object.Equals on boxed nullables treats two empty values as equal, so assigning
            ' Nothing to a key that is already Nothing returns here without touching the tracker.
            If Object.Equals(_customerContactID, value) Then
                Return
            End If
            ' The old value is handed to the tracker before the field is overwritten, so the
            ' tracker receives the value being replaced.
            ChangeTracker.RecordOriginalValue("CustomerContactID", _customerContactID)
            ' Skipped while deserializing, so the order in which the key and its reference are
            ' read cannot make the key clear a reference that is being restored.
            If Not IsDeserializing Then
                ' Example: the reference points to contact X with ContactID x, and the key is set
                ' to y. X's ContactID differs from y, so the reference is set to Nothing. Its
                ' fixup removes this plan from X's inverse collection and, with no reference left,
                ' sets CustomerContactID to Nothing through this same setter. Control then returns
                ' here and the next line writes y, so the key ends at y with no reference, and two
                ' CustomerContactID notifications have been raised.
                If Me.tblContactByCustomerContactID IsNot Nothing AndAlso Not Object.Equals(Me.tblContactByCustomerContactID.ContactID, value) Then
                    Me.tblContactByCustomerContactID = Nothing
                End If
            End If
            ' Written only after the reference check, so a nested reset to Nothing from the fixup
            ' is overwritten by the requested value.
            _customerContactID = value
            OnPropertyChanged("CustomerContactID")
        End Set
    End Property
    Private _customerContactID As System.Nullable(Of System.Guid)

    ''' <summary>
    ''' Same pattern as CustomerContactID, paired with the tblContactByVenueContactID reference and
    ''' FixuptblContactByVenueContactID.
    ''' </summary>
    <DataMember()>
    Public Property VenueContactID As System.Nullable(Of Guid)
        Get
            Return _venueContactID
        End Get
        Set(value As System.Nullable(Of Guid))
            If Object.Equals(_venueContactID, value) Then
                Return
            End If
            ChangeTracker.RecordOriginalValue("VenueContactID", _venueContactID)
            If Not IsDeserializing Then
                If Me.tblContactByVenueContactID IsNot Nothing AndAlso Not Object.Equals(Me.tblContactByVenueContactID.ContactID, value) Then
                    Me.tblContactByVenueContactID = Nothing
                End If
            End If
            _venueContactID = value
            OnPropertyChanged("VenueContactID")
        End Set
    End Property
    Private _venueContactID As System.Nullable(Of System.Guid)

    ''' <summary>
    ''' Plain tracked string with no related reference: compare, hand the old value to the tracker,
    ''' assign, notify.
    ''' </summary>
    <DataMember()>
    Public Property ActivityPlanDsc As String
        Get
            Return _activityPlanDsc
        End Get
        Set(value As String)
            ' Object.Equals compares string contents, so Nothing and "" count as different values
            ' and switching between them is recorded as a change.
            If Object.Equals(_activityPlanDsc, value) Then
                Return
            End If
            ChangeTracker.RecordOriginalValue("ActivityPlanDsc", _activityPlanDsc)
            _activityPlanDsc = value
            OnPropertyChanged("ActivityPlanDsc")
        End Set
    End Property
    Private _activityPlanDsc As String

    <DataMember()>
    Public Property ChargeBasis As String
        Get
            Return _chargeBasis
        End Get
        Set(value As String)
            If Object.Equals(_chargeBasis, value) Then
                Return
            End If
            ChangeTracker.RecordOriginalValue("ChargeBasis", _chargeBasis)
            _chargeBasis = value
            OnPropertyChanged("ChargeBasis")
        End Set
    End Property
    Private _chargeBasis As String

    ''' <summary>
    ''' Non-nullable date; the constructor's MinValue doubles as its unset marker.
    ''' </summary>
    <DataMember()>
    Public Property StartDate As System.DateTime
        Get
            Return _startDate
        End Get
        Set(value As System.DateTime)
            ' DateTime equality compares ticks only, so two values with the same ticks but
            ' different Kind are treated as equal and the second assignment is ignored.
            If _startDate = value Then
                Return
            End If
            ChangeTracker.RecordOriginalValue("StartDate", _startDate)
            _startDate = value
            OnPropertyChanged("StartDate")
        End Set
    End Property
    Private _startDate As System.DateTime

    ''' <summary>
    ''' Nullable end date, where Nothing means no end date. The constructor leaves it Nothing.
    ''' </summary>
    <DataMember()>
    Public Property EndDate As System.Nullable(Of Date)
        Get
            Return _endDate
        End Get
        Set(value As System.Nullable(Of Date))
            If Object.Equals(_endDate, value) Then
                Return
            End If
            ChangeTracker.RecordOriginalValue("EndDate", _endDate)
            _endDate = value
            OnPropertyChanged("EndDate")
        End Set
    End Property
    Private _endDate As System.Nullable(Of System.DateTime)

    ''' <summary>
    ''' Non-nullable Guid key paired with the tblProvisionType reference.
    ''' </summary>
    <DataMember()>
    Public Property ProvisionType As System.Guid
        Get
            Return _provisionType
        End Get
        Set(value As System.Guid)
            If _provisionType = value Then
                Return
            End If
            ChangeTracker.RecordOriginalValue("ProvisionType", _provisionType)
            If Not IsDeserializing Then
                ' Guid inequality is used directly because neither side can be empty-valued.
                ' Clearing the reference runs FixuptblProvisionType, which has no branch that
                ' resets the key, so the requested value is written once with a single
                ' notification.
                If Me.tblProvisionType IsNot Nothing AndAlso Me.tblProvisionType.ProvisionType <> value Then
                    Me.tblProvisionType = Nothing
                End If
            End If
            _provisionType = value
            OnPropertyChanged("ProvisionType")
        End Set
    End Property
    Private _provisionType As System.Guid

    <DataMember()>
    Public Property BillingType As System.Guid
        Get
            Return _billingType
        End Get
        Set(value As System.Guid)
            If _billingType = value Then
                Return
            End If
            ChangeTracker.RecordOriginalValue("BillingType", _billingType)
            If Not IsDeserializing Then
                If Me.tblBillingType IsNot Nothing AndAlso Me.tblBillingType.BillingType <> value Then
                    Me.tblBillingType = Nothing
                End If
            End If
            _billingType = value
            OnPropertyChanged("BillingType")
        End Set
    End Property
    Private _billingType As System.Guid

    ''' <summary>
    ''' Same pattern as ProvisionType, paired with tblActivity; clearing a mismatched reference does
    ''' not touch this key.
    ''' </summary>
    <DataMember()>
    Public Property Activity As System.Guid
        Get
            Return _activity
        End Get
        Set(value As System.Guid)
            If _activity = value Then
                Return
            End If
            ChangeTracker.RecordOriginalValue("Activity", _activity)
            If Not IsDeserializing Then
                If Me.tblActivity IsNot Nothing AndAlso Me.tblActivity.Activity <> value Then
                    Me.tblActivity = Nothing
                End If
            End If
            _activity = value
            OnPropertyChanged("Activity")
        End Set
    End Property
    Private _activity As System.Guid

    ''' <summary>
    ''' Plain tracked flag with no related reference.
    ''' </summary>
    <DataMember()>
    Public Property PublishOnLine As Boolean
        Get
            Return _publishOnLine
        End Get
        Set(value As Boolean)
            If _publishOnLine = value Then
                Return
            End If
            ChangeTracker.RecordOriginalValue("PublishOnLine", _publishOnLine)
            _publishOnLine = value
            OnPropertyChanged("PublishOnLine")
        End Set
    End Property
    Private _publishOnLine As Boolean

    ''' <summary>
    ''' Tracked string with no related reference. The constructor sets it to "W".
    ''' </summary>
    <DataMember()>
    Public Property Frequency As String
        Get
            Return _frequency
        End Get
        Set(value As String)
            If Object.Equals(_frequency, value) Then
                Return
            End If
            ChangeTracker.RecordOriginalValue("Frequency", _frequency)
            _frequency = value
            OnPropertyChanged("Frequency")
        End Set
    End Property
    Private _frequency As String

    ''' <summary>
    ''' Plain tracked string with no related reference; the constructor starts it as "".
    ''' </summary>
    <DataMember()>
    Public Property CustomerOrderNo As String
        Get
            Return _customerOrderNo
        End Get
        Set(value As String)
            If Object.Equals(_customerOrderNo, value) Then
                Return
            End If
            ChangeTracker.RecordOriginalValue("CustomerOrderNo", _customerOrderNo)
            _customerOrderNo = value
            OnPropertyChanged("CustomerOrderNo")
        End Set
    End Property
    Private _customerOrderNo As String

    ''' <summary>
    ''' First of four nullable rate keys, each paired with its own tblActivityRateByActivityRateN
    ''' reference. As with CustomerContactID, clearing a mismatched reference makes its fixup reset
    ''' this key to Nothing before the requested value is written.
    ''' </summary>
    <DataMember()>
    Public Property ActivityRate1 As System.Nullable(Of Guid)
        Get
            Return _activityRate1
        End Get
        Set(value As System.Nullable(Of Guid))
            If Object.Equals(_activityRate1, value) Then
                Return
            End If
            ChangeTracker.RecordOriginalValue("ActivityRate1", _activityRate1)
            If Not IsDeserializing Then
                ' Compares against the rate's ActivityRate key with Object.Equals, so a reference
                ' whose key matches the new value is kept.
                If Me.tblActivityRateByActivityRate1 IsNot Nothing AndAlso Not Object.Equals(Me.tblActivityRateByActivityRate1.ActivityRate, value) Then
                    Me.tblActivityRateByActivityRate1 = Nothing
                End If
            End If
            _activityRate1 = value
            OnPropertyChanged("ActivityRate1")
        End Set
    End Property
    Private _activityRate1 As System.Nullable(Of System.Guid)

    ''' <summary>
    ''' Second rate slot; behaves like ActivityRate1 but uses the tblActivityRateByActivityRate2
    ''' reference and the rate's tblActivityPlanByActivityRate2 collection.
    ''' </summary>
    <DataMember()>
    Public Property ActivityRate2 As System.Nullable(Of Guid)
        Get
            Return _activityRate2
        End Get
        Set(value As System.Nullable(Of Guid))
            If Object.Equals(_activityRate2, value) Then
                Return
            End If
            ChangeTracker.RecordOriginalValue("ActivityRate2", _activityRate2)
            If Not IsDeserializing Then
                If Me.tblActivityRateByActivityRate2 IsNot Nothing AndAlso Not Object.Equals(Me.tblActivityRateByActivityRate2.ActivityRate, value) Then
                    Me.tblActivityRateByActivityRate2 = Nothing
                End If
            End If
            _activityRate2 = value
            OnPropertyChanged("ActivityRate2")
        End Set
    End Property
    Private _activityRate2 As System.Nullable(Of System.Guid)

    ''' <summary>
    ''' Third rate slot, paired with tblActivityRateByActivityRate3.
    ''' </summary>
    <DataMember()>
    Public Property ActivityRate3 As System.Nullable(Of Guid)
        Get
            Return _activityRate3
        End Get
        Set(value As System.Nullable(Of Guid))
            If Object.Equals(_activityRate3, value) Then
                Return
            End If
            ChangeTracker.RecordOriginalValue("ActivityRate3", _activityRate3)
            If Not IsDeserializing Then
                If Me.tblActivityRateByActivityRate3 IsNot Nothing AndAlso Not Object.Equals(Me.tblActivityRateByActivityRate3.ActivityRate, value) Then
                    Me.tblActivityRateByActivityRate3 = Nothing
                End If
            End If
            _activityRate3 = value
            OnPropertyChanged("ActivityRate3")
        End Set
    End Property
    Private _activityRate3 As System.Nullable(Of System.Guid)

    ''' <summary>
    ''' Fourth rate slot, paired with tblActivityRateByActivityRate4.
    ''' </summary>
    <DataMember()>
    Public Property ActivityRate4 As System.Nullable(Of Guid)
        Get
            Return _activityRate4
        End Get
        Set(value As System.Nullable(Of Guid))
            If Object.Equals(_activityRate4, value) Then
                Return
            End If
            ChangeTracker.RecordOriginalValue("ActivityRate4", _activityRate4)
            If Not IsDeserializing Then
                If Me.tblActivityRateByActivityRate4 IsNot Nothing AndAlso Not Object.Equals(Me.tblActivityRateByActivityRate4.ActivityRate, value) Then
                    Me.tblActivityRateByActivityRate4 = Nothing
                End If
            End If
            _activityRate4 = value
            OnPropertyChanged("ActivityRate4")
        End Set
    End Property
    Private _activityRate4 As System.Nullable(Of System.Guid)

    ''' <summary>
    ''' Plain tracked string with no related reference; the constructor starts it as "".
    ''' </summary>
    <DataMember()>
    Public Property Notes As String
        Get
            Return _notes
        End Get
        Set(value As String)
            If Object.Equals(_notes, value) Then
                Return
            End If
            ChangeTracker.RecordOriginalValue("Notes", _notes)
            _notes = value
            OnPropertyChanged("Notes")
        End Set
    End Property
    Private _notes As String

    ''' <summary>
    ''' Plain tracked string with no related reference; the constructor starts it as "".
    ''' </summary>
    <DataMember()>
    Public Property YearGroup As String
        Get
            Return _yearGroup
        End Get
        Set(value As String)
            If Object.Equals(_yearGroup, value) Then
                Return
            End If
            ChangeTracker.RecordOriginalValue("YearGroup", _yearGroup)
            _yearGroup = value
            OnPropertyChanged("YearGroup")
        End Set
    End Property
    Private _yearGroup As String

    ''' <summary>
    ''' Nullable group key paired with the tblGroup reference.
    ''' </summary>
    <DataMember()>
    Public Property GroupID As System.Nullable(Of Guid)
        Get
            Return _groupID
        End Get
        Set(value As System.Nullable(Of Guid))
            If Object.Equals(_groupID, value) Then
                Return
            End If
            ChangeTracker.RecordOriginalValue("GroupID", _groupID)
            If Not IsDeserializing Then
                ' The group's key property is spelled GroupId, while this entity's key is GroupID.
                If Me.tblGroup IsNot Nothing AndAlso Not Object.Equals(Me.tblGroup.GroupId, value) Then
                    Me.tblGroup = Nothing
                End If
            End If
            _groupID = value
            OnPropertyChanged("GroupID")
        End Set
    End Property
    Private _groupID As System.Nullable(Of System.Guid)

    ''' <summary>
    ''' Plain tracked flag with no related reference.
    ''' </summary>
    <DataMember()>
    Public Property Allowance As Boolean
        Get
            Return _allowance
        End Get
        Set(value As Boolean)
            If _allowance = value Then
                Return
            End If
            ChangeTracker.RecordOriginalValue("Allowance", _allowance)
            _allowance = value
            OnPropertyChanged("Allowance")
        End Set
    End Property
    Private _allowance As Boolean

    ''' <summary>
    ''' Plain tracked flag with no related reference.
    ''' </summary>
    <DataMember()>
    Public Property PupilActivity As Boolean
        Get
            Return _pupilActivity
        End Get
        Set(value As Boolean)
            If _pupilActivity = value Then
                Return
            End If
            ChangeTracker.RecordOriginalValue("PupilActivity", _pupilActivity)
            _pupilActivity = value
            OnPropertyChanged("PupilActivity")
        End Set
    End Property
    Private _pupilActivity As Boolean

    ''' <summary>
    ''' Nullable course module key paired with tblCourseModule. The module's key property is spelled
    ''' CourseModuleId.
    ''' </summary>
    <DataMember()>
    Public Property CourseModuleID As System.Nullable(Of Guid)
        Get
            Return _courseModuleID
        End Get
        Set(value As System.Nullable(Of Guid))
            If Object.Equals(_courseModuleID, value) Then
                Return
            End If
            ChangeTracker.RecordOriginalValue("CourseModuleID", _courseModuleID)
            If Not IsDeserializing Then
                If Me.tblCourseModule IsNot Nothing AndAlso Not Object.Equals(Me.tblCourseModule.CourseModuleId, value) Then
                    Me.tblCourseModule = Nothing
                End If
            End If
            _courseModuleID = value
            OnPropertyChanged("CourseModuleID")
        End Set
    End Property
    Private _courseModuleID As System.Nullable(Of System.Guid)

    ''' <summary>
    ''' Plain tracked flag with no related reference; the constructor starts it as True.
    ''' </summary>
    <DataMember()>
    Public Property AutoDiarise As Boolean
        Get
            Return _autoDiarise
        End Get
        Set(value As Boolean)
            If _autoDiarise = value Then
                Return
            End If
            ChangeTracker.RecordOriginalValue("AutoDiarise", _autoDiarise)
            _autoDiarise = value
            OnPropertyChanged("AutoDiarise")
        End Set
    End Property
    Private _autoDiarise As Boolean

#End Region

#Region "Navigation Properties"

    ''' <summary>
    ''' Reference to the parent activity. Like every single-valued reference here, it is compared by
    ''' identity, not by key, so assigning a different object with the same key still runs the
    ''' fixup.
    ''' </summary>
    <DataMember()>
    Public Property tblActivity() As tblActivity
        Get
            Return _tblActivity
        End Get
        Set(value As tblActivity)
            If Not Object.ReferenceEquals(_tblActivity, value) Then
                ' The previous parent is captured before the field changes, because the fixup
                ' needs it to remove this plan from that parent's inverse collection.
                Dim previousValue = _tblActivity
                ' The field is assigned before the fixup runs, because the fixup reads the current
                ' reference through the property.
                _tblActivity = value
                FixuptblActivity(previousValue)
                ' Navigation changes raise PropertyChanged without setting the state to Modified
                ' themselves. The state changes only if the fixup alters a key property.
                OnNavigationPropertyChanged("tblActivity")
            End If
        End Set
    End Property
    Private _tblActivity As tblActivity

    ''' <summary>
    ''' Reference to the billing type, wired through FixuptblBillingType with the same ordering as
    ''' tblActivity.
    ''' </summary>
    <DataMember()>
    Public Property tblBillingType() As tblBillingType
        Get
            Return _tblBillingType
        End Get
        Set(value As tblBillingType)
            If Not Object.ReferenceEquals(_tblBillingType, value) Then
                Dim previousValue = _tblBillingType
                _tblBillingType = value
                FixuptblBillingType(previousValue)
                OnNavigationPropertyChanged("tblBillingType")
            End If
        End Set
    End Property
    Private _tblBillingType As tblBillingType

    ''' <summary>
    ''' Reference to the course module, wired through FixuptblCourseModule.
    ''' </summary>
    <DataMember()>
    Public Property tblCourseModule() As tblCourseModule
        Get
            Return _tblCourseModule
        End Get
        Set(value As tblCourseModule)
            If Not Object.ReferenceEquals(_tblCourseModule, value) Then
                Dim previousValue = _tblCourseModule
                _tblCourseModule = value
                FixuptblCourseModule(previousValue)
                OnNavigationPropertyChanged("tblCourseModule")
            End If
        End Set
    End Property
    Private _tblCourseModule As tblCourseModule

    ''' <summary>
    ''' Reference to the provision type, wired through FixuptblProvisionType.
    ''' </summary>
    <DataMember()>
    Public Property tblProvisionType() As tblProvisionType
        Get
            Return _tblProvisionType
        End Get
        Set(value As tblProvisionType)
            If Not Object.ReferenceEquals(_tblProvisionType, value) Then
                Dim previousValue = _tblProvisionType
                _tblProvisionType = value
                FixuptblProvisionType(previousValue)
                OnNavigationPropertyChanged("tblProvisionType")
            End If
        End Set
    End Property
    Private _tblProvisionType As tblProvisionType

    ''' <summary>
    ''' Child online tuition lines. The getter creates the collection on first read and hooks its
    ''' CollectionChanged event to FixuptblOnlineTuitionLines, so it never returns Nothing and every
    ''' add or remove runs the fixup.
    ''' </summary>
    <DataMember()>
    Public Property tblOnlineTuitionLines() As TrackableCollection(Of tblOnlineTuitionLine)
        Get
            ' After the setter has assigned Nothing, the next read creates a fresh empty
            ' collection and hooks it again.
            If _tblOnlineTuitionLines Is Nothing Then
                _tblOnlineTuitionLines = New TrackableCollection(Of tblOnlineTuitionLine)
                AddHandler _tblOnlineTuitionLines.CollectionChanged, AddressOf FixuptblOnlineTuitionLines
            End If
            Return _tblOnlineTuitionLines
        End Get
        Set(value As TrackableCollection(Of tblOnlineTuitionLine))
            If Not Object.ReferenceEquals(_tblOnlineTuitionLines, value) Then
                ' Replacing the whole collection is refused once tracking is on; tracked code has
                ' to add and remove items so that each change passes through the fixup.
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                ' Unhooks the outgoing collection so later changes to it no longer reach this
                ' entity's fixup.
                If _tblOnlineTuitionLines IsNot Nothing Then
                    RemoveHandler _tblOnlineTuitionLines.CollectionChanged, AddressOf FixuptblOnlineTuitionLines
                End If
                _tblOnlineTuitionLines = value
                If _tblOnlineTuitionLines IsNot Nothing Then
                    AddHandler _tblOnlineTuitionLines.CollectionChanged, AddressOf FixuptblOnlineTuitionLines
                End If
                ' Swapping collections does not run the fixup for the items already in the new
                ' collection, so their back-references are left as they were.
                OnNavigationPropertyChanged("tblOnlineTuitionLines")
            End If
        End Set
    End Property
    Private _tblOnlineTuitionLines As TrackableCollection(Of tblOnlineTuitionLine)

    ''' <summary>
    ''' Child provisions, with the same lazy creation, hook and replacement rules as
    ''' tblOnlineTuitionLines; getLatesttblProvision queries this collection.
    ''' </summary>
    <DataMember()>
    Public Property tblProvisions() As TrackableCollection(Of tblProvision)
        Get
            If _tblProvisions Is Nothing Then
                _tblProvisions = New TrackableCollection(Of tblProvision)
                AddHandler _tblProvisions.CollectionChanged, AddressOf FixuptblProvisions
            End If
            Return _tblProvisions
        End Get
        Set(value As TrackableCollection(Of tblProvision))
            If Not Object.ReferenceEquals(_tblProvisions, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblProvisions IsNot Nothing Then
                    RemoveHandler _tblProvisions.CollectionChanged, AddressOf FixuptblProvisions
                End If
                _tblProvisions = value
                If _tblProvisions IsNot Nothing Then
                    AddHandler _tblProvisions.CollectionChanged, AddressOf FixuptblProvisions
                End If
                OnNavigationPropertyChanged("tblProvisions")
            End If
        End Set
    End Property
    Private _tblProvisions As TrackableCollection(Of tblProvision)

    ''' <summary>
    ''' Child pupil applications, with the same lazy creation, hook and replacement rules as
    ''' tblOnlineTuitionLines.
    ''' </summary>
    <DataMember()>
    Public Property tblPupilApplications() As TrackableCollection(Of tblPupilApplication)
        Get
            If _tblPupilApplications Is Nothing Then
                _tblPupilApplications = New TrackableCollection(Of tblPupilApplication)
                AddHandler _tblPupilApplications.CollectionChanged, AddressOf FixuptblPupilApplications
            End If
            Return _tblPupilApplications
        End Get
        Set(value As TrackableCollection(Of tblPupilApplication))
            If Not Object.ReferenceEquals(_tblPupilApplications, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblPupilApplications IsNot Nothing Then
                    RemoveHandler _tblPupilApplications.CollectionChanged, AddressOf FixuptblPupilApplications
                End If
                _tblPupilApplications = value
                If _tblPupilApplications IsNot Nothing Then
                    AddHandler _tblPupilApplications.CollectionChanged, AddressOf FixuptblPupilApplications
                End If
                OnNavigationPropertyChanged("tblPupilApplications")
            End If
        End Set
    End Property
    Private _tblPupilApplications As TrackableCollection(Of tblPupilApplication)

    ''' <summary>
    ''' Child pupil tuition details, with the same lazy creation, hook and replacement rules as
    ''' tblOnlineTuitionLines.
    ''' </summary>
    <DataMember()>
    Public Property tblPupilTuitionDetails() As TrackableCollection(Of tblPupilTuitionDetail)
        Get
            If _tblPupilTuitionDetails Is Nothing Then
                _tblPupilTuitionDetails = New TrackableCollection(Of tblPupilTuitionDetail)
                AddHandler _tblPupilTuitionDetails.CollectionChanged, AddressOf FixuptblPupilTuitionDetails
            End If
            Return _tblPupilTuitionDetails
        End Get
        Set(value As TrackableCollection(Of tblPupilTuitionDetail))
            If Not Object.ReferenceEquals(_tblPupilTuitionDetails, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblPupilTuitionDetails IsNot Nothing Then
                    RemoveHandler _tblPupilTuitionDetails.CollectionChanged, AddressOf FixuptblPupilTuitionDetails
                End If
                _tblPupilTuitionDetails = value
                If _tblPupilTuitionDetails IsNot Nothing Then
                    AddHandler _tblPupilTuitionDetails.CollectionChanged, AddressOf FixuptblPupilTuitionDetails
                End If
                OnNavigationPropertyChanged("tblPupilTuitionDetails")
            End If
        End Set
    End Property
    Private _tblPupilTuitionDetails As TrackableCollection(Of tblPupilTuitionDetail)

    ''' <summary>
    ''' Reference behind ActivityRate1. A rate keeps a separate inverse collection for each slot, so
    ''' the same rate can sit in several slots and this plan then appears in each matching
    ''' collection.
    ''' </summary>
    <DataMember()>
    Public Property tblActivityRateByActivityRate1() As tblActivityRate
        Get
            Return _tblActivityRateByActivityRate1
        End Get
        Set(value As tblActivityRate)
            If Not Object.ReferenceEquals(_tblActivityRateByActivityRate1, value) Then
                Dim previousValue = _tblActivityRateByActivityRate1
                _tblActivityRateByActivityRate1 = value
                FixuptblActivityRateByActivityRate1(previousValue)
                OnNavigationPropertyChanged("tblActivityRateByActivityRate1")
            End If
        End Set
    End Property
    Private _tblActivityRateByActivityRate1 As tblActivityRate

    ''' <summary>
    ''' Reference behind ActivityRate2, kept in the rate's tblActivityPlanByActivityRate2
    ''' collection.
    ''' </summary>
    <DataMember()>
    Public Property tblActivityRateByActivityRate2() As tblActivityRate
        Get
            Return _tblActivityRateByActivityRate2
        End Get
        Set(value As tblActivityRate)
            If Not Object.ReferenceEquals(_tblActivityRateByActivityRate2, value) Then
                Dim previousValue = _tblActivityRateByActivityRate2
                _tblActivityRateByActivityRate2 = value
                FixuptblActivityRateByActivityRate2(previousValue)
                OnNavigationPropertyChanged("tblActivityRateByActivityRate2")
            End If
        End Set
    End Property
    Private _tblActivityRateByActivityRate2 As tblActivityRate

    ''' <summary>
    ''' Reference behind ActivityRate3, kept in the rate's tblActivityPlanByActivityRate3
    ''' collection.
    ''' </summary>
    <DataMember()>
    Public Property tblActivityRateByActivityRate3() As tblActivityRate
        Get
            Return _tblActivityRateByActivityRate3
        End Get
        Set(value As tblActivityRate)
            If Not Object.ReferenceEquals(_tblActivityRateByActivityRate3, value) Then
                Dim previousValue = _tblActivityRateByActivityRate3
                _tblActivityRateByActivityRate3 = value
                FixuptblActivityRateByActivityRate3(previousValue)
                OnNavigationPropertyChanged("tblActivityRateByActivityRate3")
            End If
        End Set
    End Property
    Private _tblActivityRateByActivityRate3 As tblActivityRate

    ''' <summary>
    ''' Reference behind ActivityRate4, kept in the rate's tblActivityPlanByActivityRate4
    ''' collection.
    ''' </summary>
    <DataMember()>
    Public Property tblActivityRateByActivityRate4() As tblActivityRate
        Get
            Return _tblActivityRateByActivityRate4
        End Get
        Set(value As tblActivityRate)
            If Not Object.ReferenceEquals(_tblActivityRateByActivityRate4, value) Then
                Dim previousValue = _tblActivityRateByActivityRate4
                _tblActivityRateByActivityRate4 = value
                FixuptblActivityRateByActivityRate4(previousValue)
                OnNavigationPropertyChanged("tblActivityRateByActivityRate4")
            End If
        End Set
    End Property
    Private _tblActivityRateByActivityRate4 As tblActivityRate

    ''' <summary>
    ''' Reference behind GroupID, wired through FixuptblGroup.
    ''' </summary>
    <DataMember()>
    Public Property tblGroup() As tblGroup
        Get
            Return _tblGroup
        End Get
        Set(value As tblGroup)
            If Not Object.ReferenceEquals(_tblGroup, value) Then
                Dim previousValue = _tblGroup
                _tblGroup = value
                FixuptblGroup(previousValue)
                OnNavigationPropertyChanged("tblGroup")
            End If
        End Set
    End Property
    Private _tblGroup As tblGroup

    ''' <summary>
    ''' Customer contact reference. A contact keeps separate customer and venue inverse collections,
    ''' so one contact can fill both roles on the same plan.
    ''' </summary>
    <DataMember()>
    Public Property tblContactByCustomerContactID() As tblContact
        Get
            Return _tblContactByCustomerContactID
        End Get
        Set(value As tblContact)
            If Not Object.ReferenceEquals(_tblContactByCustomerContactID, value) Then
                Dim previousValue = _tblContactByCustomerContactID
                _tblContactByCustomerContactID = value
                FixuptblContactByCustomerContactID(previousValue)
                OnNavigationPropertyChanged("tblContactByCustomerContactID")
            End If
        End Set
    End Property
    Private _tblContactByCustomerContactID As tblContact

    ''' <summary>
    ''' Venue contact reference, kept in the contact's tblActivityPlanByVenueContactID collection.
    ''' </summary>
    <DataMember()>
    Public Property tblContactByVenueContactID() As tblContact
        Get
            Return _tblContactByVenueContactID
        End Get
        Set(value As tblContact)
            If Not Object.ReferenceEquals(_tblContactByVenueContactID, value) Then
                Dim previousValue = _tblContactByVenueContactID
                _tblContactByVenueContactID = value
                FixuptblContactByVenueContactID(previousValue)
                OnNavigationPropertyChanged("tblContactByVenueContactID")
            End If
        End Set
    End Property
    Private _tblContactByVenueContactID As tblContact

#End Region

#Region "ChangeTracking"

#Disable Warning
    ''' <summary>
    ''' Called by every tracked scalar setter after the field is written.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanged(propertyName As [String])
        ' Added and Deleted are left alone, so editing a new entity keeps it Added and editing a
        ' deleted one keeps it Deleted. Any other state becomes Modified.
        If ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted Then
            ChangeTracker.State = ObjectState.Modified
        End If
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Raises the same event as OnPropertyChanged but leaves the tracker state unchanged.
    ''' </summary>
    Protected Overridable Sub OnNavigationPropertyChanged(propertyName As [String])
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub
#Enable Warning

    ''' <summary>
    ''' Declared Private and exposed only through the interface, so listeners must subscribe via an
    ''' INotifyPropertyChanged reference.
    ''' </summary>
    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' NonSerialized applies only to the Serializable path. Under DataContract serialization the
    ''' tracker travels through the ChangeTracker DataMember property below.
    ''' </summary>
    <NonSerialized()>
    Private _changeTracker As ObjectChangeTracker

    ''' <summary>
    ''' The getter creates a tracker on first use, so the setters and fixups can call it without
    ''' checking for Nothing. Any read, including the checks in the constructor's setter calls, can
    ''' be the one that creates it.
    ''' </summary>
    <DataMember()>
    Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
        Get
            ' The handler is hooked at creation so that a later switch to Deleted clears this
            ' entity's references.
            If _changeTracker Is Nothing Then
                _changeTracker = New ObjectChangeTracker()
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            Return _changeTracker
        End Get
        Set(value As ObjectChangeTracker)
            ' Moves the state-change handler from the old tracker to the new one, so only the
            ' current tracker can trigger ClearNavigationProperties. The deserializer assigns the
            ' tracker through this setter, which hooks the handler on the restored tracker.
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
    ''' Reacts only when the new state is Deleted; every other state change is ignored.
    ''' </summary>
    Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
        If e.NewState = ObjectState.Deleted Then
            ClearNavigationProperties()
        End If
    End Sub

#Region "NotifyPropertyChanged"
    ''' <summary>
    ''' Set only by the serialization hooks below. It tells the setters and fixups to skip
    ''' cross-wiring while the serializer fills in fields in its own order.
    ''' </summary>
    Private _isDeserializing As Boolean
    Protected Property IsDeserializing() As Boolean
        Get
            Return _isDeserializing
        End Get
        Private Set(value As Boolean)
            _isDeserializing = value
        End Set
    End Property

    ''' <summary>
    ''' Runs before any member is read, so every setter call the serializer makes sees
    ''' IsDeserializing True.
    ''' </summary>
    <OnDeserializing()>
    Public Sub OnDeserializingMethod(context As StreamingContext)
        IsDeserializing = True
    End Sub

    ''' <summary>
    ''' Runs after all members are read, restoring normal fixup behaviour.
    ''' </summary>
    <OnDeserialized()>
    Public Sub OnDeserializedMethod(context As StreamingContext)
        IsDeserializing = False
        ' Every deserialized instance, including each result of Clone, ends with tracking enabled.
        ChangeTracker.ChangeTrackingEnabled = True
    End Sub

#End Region

    ''' <summary>
    ''' Detaches the entity from all related rows. Each reference set to Nothing runs its fixup,
    ''' which removes this plan from the parent's inverse collection.
    ''' </summary>
    Protected Overridable Sub ClearNavigationProperties()
        ' tblActivity, tblBillingType and tblProvisionType have non-nullable Guid keys that their
        ' fixups never reset, so after clearing, Activity, BillingType and ProvisionType keep
        ' their last values.
        Me.tblActivity = Nothing
        Me.tblBillingType = Nothing
        Me.tblCourseModule = Nothing
        Me.tblProvisionType = Nothing
        ' The four child collections are emptied through Clear, so anything the fixup handlers do
        ' depends on the events the collection raises for Clear.
        Me.tblOnlineTuitionLines.Clear()
        Me.tblProvisions.Clear()
        Me.tblPupilApplications.Clear()
        Me.tblPupilTuitionDetails.Clear()
        ' The rate, group and contact references use nullable keys that their fixups reset to
        ' Nothing once the reference is gone.
        Me.tblActivityRateByActivityRate1 = Nothing
        Me.tblActivityRateByActivityRate2 = Nothing
        Me.tblActivityRateByActivityRate3 = Nothing
        Me.tblActivityRateByActivityRate4 = Nothing
        Me.tblGroup = Nothing
        Me.tblContactByCustomerContactID = Nothing
        Me.tblContactByVenueContactID = Nothing
    End Sub

#End Region

#Region "Association Fixup"

    ''' <summary>
    ''' Keeps both ends of the activity link consistent after tblActivity changes: leave the old
    ''' parent's collection, join the new one, copy its key, then update the tracker.
    ''' </summary>
    Private Sub FixuptblActivity(previousValue As tblActivity)
        ' While deserializing, both ends are being restored from the stream, so no collection or
        ' key is touched.
        If IsDeserializing Then
            Return
        End If

        ' The Contains checks make the move idempotent, so a plan is never listed twice or removed
        ' when absent.
        If previousValue IsNot Nothing AndAlso previousValue.tblActivityPlans.Contains(Me) Then
            previousValue.tblActivityPlans.Remove(Me)
        End If

        ' When the reference is now Nothing there is no else branch, so Activity keeps its
        ' previous Guid.
        If Me.tblActivity IsNot Nothing Then
            If Not Me.tblActivity.tblActivityPlans.Contains(Me) Then
                Me.tblActivity.tblActivityPlans.Add(Me)
            End If

            ' Copying the key runs the Activity setter. Because the reference already matches the
            ' new key, that setter does not clear it.
            Me.Activity = Me.tblActivity.Activity
        End If

        ' Original values are kept only when tracking is on.
        If ChangeTracker.ChangeTrackingEnabled Then
            ' Example: tblActivity starts as A with tracking on. Setting B finds no stored entry
            ' and records A. Setting A again finds A stored, and A is now the current reference,
            ' so the entry is removed and no original value for tblActivity remains.
            If ChangeTracker.OriginalValues.ContainsKey("tblActivity") AndAlso ChangeTracker.OriginalValues("tblActivity") Is Me.tblActivity Then
                ChangeTracker.OriginalValues.Remove("tblActivity")
            Else
                ChangeTracker.RecordOriginalValue("tblActivity", previousValue)
            End If

            ' A parent whose tracker reports tracking disabled has StartTracking called when it is
            ' attached to this tracked plan.
            If Me.tblActivity IsNot Nothing AndAlso Not Me.tblActivity.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblActivity.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same steps as FixuptblActivity for the billing type. A Nothing reference leaves BillingType
    ''' unchanged.
    ''' </summary>
    Private Sub FixuptblBillingType(previousValue As tblBillingType)
        If IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblActivityPlans.Contains(Me) Then
            previousValue.tblActivityPlans.Remove(Me)
        End If

        If Me.tblBillingType IsNot Nothing Then
            If Not Me.tblBillingType.tblActivityPlans.Contains(Me) Then
                Me.tblBillingType.tblActivityPlans.Add(Me)
            End If

            Me.BillingType = Me.tblBillingType.BillingType
        End If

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
    ''' Like FixuptblActivity, but the course module key is nullable. With skipKeys False, its
    ''' default, losing the reference also clears CourseModuleID.
    ''' </summary>
    Private Sub FixuptblCourseModule(previousValue As tblCourseModule, Optional skipKeys As Boolean = False)
        If IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblActivityPlans.Contains(Me) Then
            previousValue.tblActivityPlans.Remove(Me)
        End If

        If Me.tblCourseModule IsNot Nothing Then
            If Not Me.tblCourseModule.tblActivityPlans.Contains(Me) Then
                Me.tblCourseModule.tblActivityPlans.Add(Me)
            End If

            Me.CourseModuleID = Me.tblCourseModule.CourseModuleId
        ElseIf Not skipKeys Then
            Me.CourseModuleID = Nothing
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblCourseModule") AndAlso ChangeTracker.OriginalValues("tblCourseModule") Is Me.tblCourseModule Then
                ChangeTracker.OriginalValues.Remove("tblCourseModule")
            Else
                ChangeTracker.RecordOriginalValue("tblCourseModule", previousValue)
            End If

            If Me.tblCourseModule IsNot Nothing AndAlso Not Me.tblCourseModule.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblCourseModule.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same steps as FixuptblActivity for the provision type. A Nothing reference leaves
    ''' ProvisionType unchanged.
    ''' </summary>
    Private Sub FixuptblProvisionType(previousValue As tblProvisionType)
        If IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblActivityPlans.Contains(Me) Then
            previousValue.tblActivityPlans.Remove(Me)
        End If

        If Me.tblProvisionType IsNot Nothing Then
            If Not Me.tblProvisionType.tblActivityPlans.Contains(Me) Then
                Me.tblProvisionType.tblActivityPlans.Add(Me)
            End If

            Me.ProvisionType = Me.tblProvisionType.ProvisionType
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblProvisionType") AndAlso ChangeTracker.OriginalValues("tblProvisionType") Is Me.tblProvisionType Then
                ChangeTracker.OriginalValues.Remove("tblProvisionType")
            Else
                ChangeTracker.RecordOriginalValue("tblProvisionType", previousValue)
            End If

            If Me.tblProvisionType IsNot Nothing AndAlso Not Me.tblProvisionType.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblProvisionType.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Keeps rate slot 1 consistent. It uses the rate's slot-specific collection
    ''' tblActivityPlanByActivityRate1 rather than a shared one, so the other slots are not
    ''' affected.
    ''' </summary>
    Private Sub FixuptblActivityRateByActivityRate1(previousValue As tblActivityRate, Optional skipKeys As Boolean = False)
        If IsDeserializing Then
            Return
        End If

        ' Only slot 1's collection on the old rate is touched. If the same rate also fills another
        ' slot, this plan stays in that slot's collection.
        If previousValue IsNot Nothing AndAlso previousValue.tblActivityPlanByActivityRate1.Contains(Me) Then
            previousValue.tblActivityPlanByActivityRate1.Remove(Me)
        End If

        If tblActivityRateByActivityRate1 IsNot Nothing Then
            If Not tblActivityRateByActivityRate1.tblActivityPlanByActivityRate1.Contains(Me) Then
                tblActivityRateByActivityRate1.tblActivityPlanByActivityRate1.Add(Me)
            End If

            ' Writing the key through its setter records the change and marks the entity Modified,
            ' so attaching a rate counts as an edit.
            Me.ActivityRate1 = tblActivityRateByActivityRate1.ActivityRate
        ElseIf Not skipKeys Then
            Me.ActivityRate1 = Nothing
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblActivityRateByActivityRate1") AndAlso ChangeTracker.OriginalValues("tblActivityRateByActivityRate1") Is tblActivityRateByActivityRate1 Then
                ChangeTracker.OriginalValues.Remove("tblActivityRateByActivityRate1")
            Else
                ChangeTracker.RecordOriginalValue("tblActivityRateByActivityRate1", previousValue)
            End If

            If tblActivityRateByActivityRate1 IsNot Nothing AndAlso Not tblActivityRateByActivityRate1.ChangeTracker.ChangeTrackingEnabled Then
                tblActivityRateByActivityRate1.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Slot 2 counterpart of FixuptblActivityRateByActivityRate1, using
    ''' tblActivityPlanByActivityRate2 and ActivityRate2.
    ''' </summary>
    Private Sub FixuptblActivityRateByActivityRate2(previousValue As tblActivityRate, Optional skipKeys As Boolean = False)
        If IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblActivityPlanByActivityRate2.Contains(Me) Then
            previousValue.tblActivityPlanByActivityRate2.Remove(Me)
        End If

        If tblActivityRateByActivityRate2 IsNot Nothing Then
            If Not tblActivityRateByActivityRate2.tblActivityPlanByActivityRate2.Contains(Me) Then
                tblActivityRateByActivityRate2.tblActivityPlanByActivityRate2.Add(Me)
            End If

            Me.ActivityRate2 = tblActivityRateByActivityRate2.ActivityRate
        ElseIf Not skipKeys Then
            Me.ActivityRate2 = Nothing
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblActivityRateByActivityRate2") AndAlso ChangeTracker.OriginalValues("tblActivityRateByActivityRate2") Is tblActivityRateByActivityRate2 Then
                ChangeTracker.OriginalValues.Remove("tblActivityRateByActivityRate2")
            Else
                ChangeTracker.RecordOriginalValue("tblActivityRateByActivityRate2", previousValue)
            End If

            If tblActivityRateByActivityRate2 IsNot Nothing AndAlso Not tblActivityRateByActivityRate2.ChangeTracker.ChangeTrackingEnabled Then
                tblActivityRateByActivityRate2.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Slot 3 counterpart of FixuptblActivityRateByActivityRate1, using
    ''' tblActivityPlanByActivityRate3 and ActivityRate3.
    ''' </summary>
    Private Sub FixuptblActivityRateByActivityRate3(previousValue As tblActivityRate, Optional skipKeys As Boolean = False)
        If IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblActivityPlanByActivityRate3.Contains(Me) Then
            previousValue.tblActivityPlanByActivityRate3.Remove(Me)
        End If

        If tblActivityRateByActivityRate3 IsNot Nothing Then
            If Not tblActivityRateByActivityRate3.tblActivityPlanByActivityRate3.Contains(Me) Then
                tblActivityRateByActivityRate3.tblActivityPlanByActivityRate3.Add(Me)
            End If

            Me.ActivityRate3 = tblActivityRateByActivityRate3.ActivityRate
        ElseIf Not skipKeys Then
            Me.ActivityRate3 = Nothing
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblActivityRateByActivityRate3") AndAlso ChangeTracker.OriginalValues("tblActivityRateByActivityRate3") Is tblActivityRateByActivityRate3 Then
                ChangeTracker.OriginalValues.Remove("tblActivityRateByActivityRate3")
            Else
                ChangeTracker.RecordOriginalValue("tblActivityRateByActivityRate3", previousValue)
            End If

            If tblActivityRateByActivityRate3 IsNot Nothing AndAlso Not tblActivityRateByActivityRate3.ChangeTracker.ChangeTrackingEnabled Then
                tblActivityRateByActivityRate3.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Slot 4 counterpart of FixuptblActivityRateByActivityRate1, using
    ''' tblActivityPlanByActivityRate4 and ActivityRate4.
    ''' </summary>
    Private Sub FixuptblActivityRateByActivityRate4(previousValue As tblActivityRate, Optional skipKeys As Boolean = False)
        If IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblActivityPlanByActivityRate4.Contains(Me) Then
            previousValue.tblActivityPlanByActivityRate4.Remove(Me)
        End If

        If tblActivityRateByActivityRate4 IsNot Nothing Then
            If Not tblActivityRateByActivityRate4.tblActivityPlanByActivityRate4.Contains(Me) Then
                tblActivityRateByActivityRate4.tblActivityPlanByActivityRate4.Add(Me)
            End If

            Me.ActivityRate4 = tblActivityRateByActivityRate4.ActivityRate
        ElseIf Not skipKeys Then
            Me.ActivityRate4 = Nothing
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblActivityRateByActivityRate4") AndAlso ChangeTracker.OriginalValues("tblActivityRateByActivityRate4") Is tblActivityRateByActivityRate4 Then
                ChangeTracker.OriginalValues.Remove("tblActivityRateByActivityRate4")
            Else
                ChangeTracker.RecordOriginalValue("tblActivityRateByActivityRate4", previousValue)
            End If

            If tblActivityRateByActivityRate4 IsNot Nothing AndAlso Not tblActivityRateByActivityRate4.ChangeTracker.ChangeTrackingEnabled Then
                tblActivityRateByActivityRate4.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same steps as the nullable-key fixups. Losing the group reference sets GroupID to Nothing
    ''' unless skipKeys is True.
    ''' </summary>
    Private Sub FixuptblGroup(previousValue As tblGroup, Optional skipKeys As Boolean = False)
        If IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblActivityPlans.Contains(Me) Then
            previousValue.tblActivityPlans.Remove(Me)
        End If

        If Me.tblGroup IsNot Nothing Then
            If Not Me.tblGroup.tblActivityPlans.Contains(Me) Then
                Me.tblGroup.tblActivityPlans.Add(Me)
            End If

            Me.GroupID = Me.tblGroup.GroupId
        ElseIf Not skipKeys Then
            Me.GroupID = Nothing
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
    ''' Keeps the customer contact link consistent through the contact's
    ''' tblActivityPlanByCustomerContactID collection, leaving its venue collection untouched.
    ''' </summary>
    Private Sub FixuptblContactByCustomerContactID(previousValue As tblContact, Optional skipKeys As Boolean = False)
        If IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblActivityPlanByCustomerContactID.Contains(Me) Then
            previousValue.tblActivityPlanByCustomerContactID.Remove(Me)
        End If

        If tblContactByCustomerContactID IsNot Nothing Then
            If Not tblContactByCustomerContactID.tblActivityPlanByCustomerContactID.Contains(Me) Then
                tblContactByCustomerContactID.tblActivityPlanByCustomerContactID.Add(Me)
            End If

            ' Example: attaching contact C with ContactID c calls the CustomerContactID setter
            ' with c. The reference already equals C, whose key matches, so the setter keeps it,
            ' records the old key and marks the entity Modified.
            Me.CustomerContactID = tblContactByCustomerContactID.ContactID
        ElseIf Not skipKeys Then
            Me.CustomerContactID = Nothing
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblContactByCustomerContactID") AndAlso ChangeTracker.OriginalValues("tblContactByCustomerContactID") Is tblContactByCustomerContactID Then
                ChangeTracker.OriginalValues.Remove("tblContactByCustomerContactID")
            Else
                ChangeTracker.RecordOriginalValue("tblContactByCustomerContactID", previousValue)
            End If

            If tblContactByCustomerContactID IsNot Nothing AndAlso Not tblContactByCustomerContactID.ChangeTracker.ChangeTrackingEnabled Then
                tblContactByCustomerContactID.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Venue counterpart of FixuptblContactByCustomerContactID, using
    ''' tblActivityPlanByVenueContactID and VenueContactID.
    ''' </summary>
    Private Sub FixuptblContactByVenueContactID(previousValue As tblContact, Optional skipKeys As Boolean = False)
        If IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblActivityPlanByVenueContactID.Contains(Me) Then
            previousValue.tblActivityPlanByVenueContactID.Remove(Me)
        End If

        If tblContactByVenueContactID IsNot Nothing Then
            If Not tblContactByVenueContactID.tblActivityPlanByVenueContactID.Contains(Me) Then
                tblContactByVenueContactID.tblActivityPlanByVenueContactID.Add(Me)
            End If

            Me.VenueContactID = tblContactByVenueContactID.ContactID
        ElseIf Not skipKeys Then
            Me.VenueContactID = Nothing
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblContactByVenueContactID") AndAlso ChangeTracker.OriginalValues("tblContactByVenueContactID") Is tblContactByVenueContactID Then
                ChangeTracker.OriginalValues.Remove("tblContactByVenueContactID")
            Else
                ChangeTracker.RecordOriginalValue("tblContactByVenueContactID", previousValue)
            End If

            If tblContactByVenueContactID IsNot Nothing AndAlso Not tblContactByVenueContactID.ChangeTracker.ChangeTrackingEnabled Then
                tblContactByVenueContactID.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' CollectionChanged handler for tblOnlineTuitionLines. It sets each item's back-reference to
    ''' match its membership and reports additions and removals to the tracker.
    ''' </summary>
    Private Sub FixuptblOnlineTuitionLines(sender As Object, e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        ' A replace event carries both NewItems and OldItems, so both loops below can run for a
        ' single change.
        If e.NewItems IsNot Nothing Then
            For Each item As tblOnlineTuitionLine In e.NewItems
                ' Points the child at this plan, so adding to the collection alone is enough to
                ' link both ends.
                item.tblActivityPlan = Me

                ' Untracked children have StartTracking called before the addition is recorded, so
                ' a child joining a tracked plan is tracked as well.
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If

                    ' Recorded under the collection's property name, the same string passed to
                    ' OnNavigationPropertyChanged for this collection.
                    ChangeTracker.RecordAdditionToCollectionProperties("tblOnlineTuitionLines", item)
                End If
            Next
        End If

        ' Removed items are detached and the removal is recorded only while tracking is on.
        If e.OldItems IsNot Nothing Then
            For Each item As tblOnlineTuitionLine In e.OldItems
                ' The back-reference is cleared only if it still points here. An item already
                ' reassigned to another plan is left pointing at that plan.
                If ReferenceEquals(item.tblActivityPlan, Me) Then
                    item.tblActivityPlan = Nothing
                End If

                ' The removal is recorded even when the back-reference was not cleared.
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblOnlineTuitionLines", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same handler logic as FixuptblOnlineTuitionLines, applied to tblProvisions.
    ''' </summary>
    Private Sub FixuptblProvisions(sender As Object, e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblProvision In e.NewItems
                item.tblActivityPlan = Me

                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If

                    ChangeTracker.RecordAdditionToCollectionProperties("tblProvisions", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblProvision In e.OldItems
                If ReferenceEquals(item.tblActivityPlan, Me) Then
                    item.tblActivityPlan = Nothing
                End If

                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblProvisions", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same handler logic as FixuptblOnlineTuitionLines, applied to tblPupilApplications.
    ''' </summary>
    Private Sub FixuptblPupilApplications(sender As Object, e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblPupilApplication In e.NewItems
                item.tblActivityPlan = Me

                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If

                    ChangeTracker.RecordAdditionToCollectionProperties("tblPupilApplications", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblPupilApplication In e.OldItems
                If ReferenceEquals(item.tblActivityPlan, Me) Then
                    item.tblActivityPlan = Nothing
                End If

                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblPupilApplications", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same handler logic as FixuptblOnlineTuitionLines, applied to tblPupilTuitionDetails.
    ''' </summary>
    Private Sub FixuptblPupilTuitionDetails(sender As Object, e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblPupilTuitionDetail In e.NewItems
                item.tblActivityPlan = Me

                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If

                    ChangeTracker.RecordAdditionToCollectionProperties("tblPupilTuitionDetails", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblPupilTuitionDetail In e.OldItems
                If ReferenceEquals(item.tblActivityPlan, Me) Then
                    item.tblActivityPlan = Nothing
                End If

                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblPupilTuitionDetails", item)
                End If
            Next
        End If
    End Sub

#End Region

End Class
End Namespace
