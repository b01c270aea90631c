' Holds one pupil record as a self-tracking entity with Option Strict off. Scalar setters pass the
' old value to ChangeTracker.RecordOriginalValue and, through OnPropertyChanged, mark the pupil
' Modified unless it is Added or Deleted; setters of keys that have a navigation first detach a
' loaded entity whose key no longer matches. Reference navigations call a Fixup method that
' updates the other entity's inverse link or list, copies its key into this pupil's foreign key
' and records the original reference. Collections are lazily created TrackableCollections whose
' CollectionChanged handlers set each child's tblPupil and report additions and removals. Fixups
' pause while deserializing, and tracking starts afterwards.
Option Strict Off
Option Explicit On
Imports System
Imports System.Collections.Generic
Imports System.Collections.Specialized
Imports System.ComponentModel
Imports System.Runtime.Serialization


Namespace Models
<Serializable(), _
DataContract(IsReference:=True), _
KnownType(GetType(tblActivityRateRuleResult)), _
KnownType(GetType(tblContact)), _
KnownType(GetType(tblEthnicGroup)), _
KnownType(GetType(tblEventDelegate)), _
KnownType(GetType(tblExam)), _
KnownType(GetType(tblFunding)), _
KnownType(GetType(tblGroupMember)), _
KnownType(GetType(tblGroupWaitingList)), _
KnownType(GetType(tblOnlineTuitionLine)), _
KnownType(GetType(tblParent)), _
KnownType(GetType(tblRelationshipType)), _
KnownType(GetType(tblPupilApplication)), _
KnownType(GetType(tblPupilPath)), _
KnownType(GetType(tblPupilSchool)), _
KnownType(GetType(tblPupilTuition)), _
KnownType(GetType(tblPupilTuitionCredit)), _
KnownType(GetType(tblPupilWaitingList)), _
KnownType(GetType(tblResourceApplication)), _
KnownType(GetType(tblResourceHireLoan)), _
KnownType(GetType(tblSubscriptionApplication)), _
KnownType(GetType(tblSubscriptionMember)), _
KnownType(GetType(tblDLInvoiceLine))> _
Partial Public Class tblPupil
    Implements INotifyPropertyChanged, _
               IObjectWithChangeTracker
#Region "Primitive Properties"

    ''' <summary>
    ''' Pupil key and, at the same time, the key of the one-to-one tblContact link: FixuptblContact
    ''' copies the linked contact's ContactID into it, and EntityKey and RecordCardID return it.
    ''' Unlike every other scalar in this region, its setter records no original value with the
    ''' tracker.
    ''' </summary>
    <DataMember()> _
    Public Property PupilID() As Global.System.Guid
        Get
            Return _pupilID
        End Get
        Set(ByVal value As Global.System.Guid)
            ' Object.Equals compares the boxed Guids by value, so assigning the current Guid again
            ' returns at once with no check, no notification and no state change; the same
            ' equality test guards every setter in this region.
            If Not Object.Equals(_pupilID, value) Then
                ' A key change is refused while the pupil is tracked in any state other than
                ' Added; for example a tracked Unchanged pupil throws here before the field or the
                ' contact link is touched. While tracking is off, as during construction, any
                ' change passes.
                If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                    Throw New InvalidOperationException("The property '" & "PupilID" & "' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If
                If Not IsDeserializing Then
                    ' we don't want this validation occurring when we're materializing the object
                    ' because the object is in an inconsistent state until the entire graph of
                    ' objects has been materialized.
                    If Me.tblContact IsNot Nothing AndAlso Not Object.Equals(Me.tblContact.ContactID, value) Then
                        ' Detaches a contact whose ContactID differs from the new key; the
                        ' tblContact setter then runs FixuptblContact, which clears the old
                        ' contact's tblPupil if it still points here. FixuptblContact copies no
                        ' key when the contact becomes Nothing, so nothing re-enters this setter
                        ' and the store below is final.
                        Me.tblContact = Nothing
                    End If
                End If
                ' Stored only after the contact check, so a contact whose ContactID already equals
                ' value, as when FixuptblContact calls this setter, stays linked.
                _pupilID = value
                ' OnPropertyChanged moves the tracker to Modified unless it is Added or Deleted,
                ' then raises PropertyChanged with the property name.
                OnPropertyChanged("PupilID")
            End If
        End Set
    End Property
    Private _pupilID As Global.System.Guid

    ''' <summary>
    ''' Int32, so an assignment of Nothing stores 0; the constructor's PupilNo = Nothing therefore
    ''' equals the default and the setter does nothing.
    ''' </summary>
    <DataMember()> _
    Public Property PupilNo() As Global.System.Int32
        Get
            Return _pupilNo
        End Get
        Set(ByVal value As Global.System.Int32)
            If Not Object.Equals(_pupilNo, value) Then
                ' The old value goes to the tracker before the field is overwritten; each non-key
                ' scalar setter in this region keeps the same record, store, notify order.
                ChangeTracker.RecordOriginalValue("PupilNo", _pupilNo)
                _pupilNo = value
                OnPropertyChanged("PupilNo")
            End If
        End Set
    End Property
    Private _pupilNo As Global.System.Int32

    <DataMember()> _
    Public Property Gender() As Global.System.String
        Get
            Return _gender
        End Get
        Set(ByVal value As Global.System.String)
            ' Nothing and "" are not equal under Object.Equals, so switching between them counts
            ' as a real edit: the original is recorded and PropertyChanged is raised.
            If Not Object.Equals(_gender, value) Then
                ChangeTracker.RecordOriginalValue("Gender", _gender)
                _gender = value
                OnPropertyChanged("Gender")
            End If
        End Set
    End Property
    Private _gender As Global.System.String

    ''' <summary>
    ''' Nullable link to the tblParent held in tblParentByParent1ContactID, matched against that
    ''' parent's ParentID. FixuptblParentByParent1ContactID writes it when a parent is linked and
    ''' sets it to Nothing when the parent is cleared.
    ''' </summary>
    <DataMember()> _
    Public Property Parent1ContactID() As Global.System.Nullable(Of Global.System.Guid)
        Get
            Return _parent1ContactID
        End Get
        Set(ByVal value As Global.System.Nullable(Of Global.System.Guid))
            If Not Object.Equals(_parent1ContactID, value) Then
                ' Recorded before the navigation check below; that check can re-enter this setter,
                ' so the tracker may be handed the old value a second time.
                ChangeTracker.RecordOriginalValue("Parent1ContactID", _parent1ContactID)
                If Not IsDeserializing Then
                    ' we don't want this validation occurring when we're materializing the object
                    ' because the object is in an inconsistent state until the entire graph of
                    ' objects has been materialized.
                    If Me.tblParentByParent1ContactID IsNot Nothing AndAlso Not Object.Equals(Me.tblParentByParent1ContactID.ParentID, value) Then
                        Me.tblParentByParent1ContactID = Nothing
                    End If
                End If
                ' Must stay after the detach above: the re-entrant Nothing written by the fixup is
                ' replaced here by the requested value.
                _parent1ContactID = value
                OnPropertyChanged("Parent1ContactID")
            End If
        End Set
    End Property
    Private _parent1ContactID As Global.System.Nullable(Of Global.System.Guid)

    ''' <summary>
    ''' Same shape as Parent1ContactID, tied to tblParentByParent2ContactID and its Fixup method.
    ''' </summary>
    <DataMember()> _
    Public Property Parent2ContactID() As Global.System.Nullable(Of Global.System.Guid)
        Get
            Return _parent2ContactID
        End Get
        Set(ByVal value As Global.System.Nullable(Of Global.System.Guid))
            If Not Object.Equals(_parent2ContactID, value) Then
                ChangeTracker.RecordOriginalValue("Parent2ContactID", _parent2ContactID)
                If Not IsDeserializing Then
                    ' we don't want this validation occurring when we're materializing the object
                    ' because the object is in an inconsistent state until the entire graph of
                    ' objects has been materialized.
                    If Me.tblParentByParent2ContactID IsNot Nothing AndAlso Not Object.Equals(Me.tblParentByParent2ContactID.ParentID, value) Then
                        Me.tblParentByParent2ContactID = Nothing
                    End If
                End If
                _parent2ContactID = value
                OnPropertyChanged("Parent2ContactID")
            End If
        End Set
    End Property
    Private _parent2ContactID As Global.System.Nullable(Of Global.System.Guid)

    <DataMember()> _
    Public Property DietaryNeeds() As Global.System.String
        Get
            Return _dietaryNeeds
        End Get
        Set(ByVal value As Global.System.String)
            ' Free text with no content check; the constructor starts it at "", which differs from
            ' the initial Nothing and so records Nothing as the original value.
            If Not Object.Equals(_dietaryNeeds, value) Then
                ChangeTracker.RecordOriginalValue("DietaryNeeds", _dietaryNeeds)
                _dietaryNeeds = value
                OnPropertyChanged("DietaryNeeds")
            End If
        End Set
    End Property
    Private _dietaryNeeds As Global.System.String

    <DataMember()> _
    Public Property MedicalNotes() As Global.System.String
        Get
            Return _medicalNotes
        End Get
        Set(ByVal value As Global.System.String)
            If Not Object.Equals(_medicalNotes, value) Then
                ChangeTracker.RecordOriginalValue("MedicalNotes", _medicalNotes)
                _medicalNotes = value
                OnPropertyChanged("MedicalNotes")
            End If
        End Set
    End Property
    Private _medicalNotes As Global.System.String

    ''' <summary>
    ''' Four independent nullable dates with the same setter shape. Object.Equals on two empty
    ''' Nullables is True, so assigning Nothing to an unset date is a no-op.
    ''' </summary>
    <DataMember()> _
    Public Property ConsentDate1() As Global.System.Nullable(Of Global.System.DateTime)
        Get
            Return _consentDate1
        End Get
        Set(ByVal value As Global.System.Nullable(Of Global.System.DateTime))
            If Not Object.Equals(_consentDate1, value) Then
                ChangeTracker.RecordOriginalValue("ConsentDate1", _consentDate1)
                _consentDate1 = value
                OnPropertyChanged("ConsentDate1")
            End If
        End Set
    End Property
    Private _consentDate1 As Global.System.Nullable(Of Global.System.DateTime)

    <DataMember()> _
    Public Property ConsentDate2() As Global.System.Nullable(Of Global.System.DateTime)
        Get
            Return _consentDate2
        End Get
        Set(ByVal value As Global.System.Nullable(Of Global.System.DateTime))
            If Not Object.Equals(_consentDate2, value) Then
                ChangeTracker.RecordOriginalValue("ConsentDate2", _consentDate2)
                _consentDate2 = value
                OnPropertyChanged("ConsentDate2")
            End If
        End Set
    End Property
    Private _consentDate2 As Global.System.Nullable(Of Global.System.DateTime)

    <DataMember()> _
    Public Property ConsentDate3() As Global.System.Nullable(Of Global.System.DateTime)
        Get
            Return _consentDate3
        End Get
        Set(ByVal value As Global.System.Nullable(Of Global.System.DateTime))
            If Not Object.Equals(_consentDate3, value) Then
                ChangeTracker.RecordOriginalValue("ConsentDate3", _consentDate3)
                _consentDate3 = value
                OnPropertyChanged("ConsentDate3")
            End If
        End Set
    End Property
    Private _consentDate3 As Global.System.Nullable(Of Global.System.DateTime)

    <DataMember()> _
    Public Property ConsentDate4() As Global.System.Nullable(Of Global.System.DateTime)
        Get
            Return _consentDate4
        End Get
        Set(ByVal value As Global.System.Nullable(Of Global.System.DateTime))
            If Not Object.Equals(_consentDate4, value) Then
                ChangeTracker.RecordOriginalValue("ConsentDate4", _consentDate4)
                _consentDate4 = value
                OnPropertyChanged("ConsentDate4")
            End If
        End Set
    End Property
    Private _consentDate4 As Global.System.Nullable(Of Global.System.DateTime)

    <DataMember()> _
    Public Property Adult() As Global.System.Boolean
        Get
            Return _adult
        End Get
        Set(ByVal value As Global.System.Boolean)
            ' Booleans are boxed for Object.Equals; each real flip, True to False or back, calls
            ' RecordOriginalValue and raises PropertyChanged.
            If Not Object.Equals(_adult, value) Then
                ChangeTracker.RecordOriginalValue("Adult", _adult)
                _adult = value
                OnPropertyChanged("Adult")
            End If
        End Set
    End Property
    Private _adult As Global.System.Boolean

    ''' <summary>
    ''' Non-nullable key matched against tblFunding.Funding. FixuptblFunding writes it only when a
    ''' funding entity is linked and has no branch for clearing, so dropping tblFunding leaves this
    ''' Guid unchanged.
    ''' </summary>
    <DataMember()> _
    Public Property Funding() As Global.System.Guid
        Get
            Return _funding
        End Get
        Set(ByVal value As Global.System.Guid)
            If Not Object.Equals(_funding, value) Then
                ChangeTracker.RecordOriginalValue("Funding", _funding)
                If Not IsDeserializing Then
                    ' we don't want this validation occurring when we're materializing the object
                    ' because the object is in an inconsistent state until the entire graph of
                    ' objects has been materialized.
                    If Me.tblFunding IsNot Nothing AndAlso Not Object.Equals(Me.tblFunding.Funding, value) Then
                        Me.tblFunding = Nothing
                    End If
                End If
                ' Written after the detach; FixuptblFunding, when it sets this key from a linked
                ' funding, finds that same funding with an equal key and so leaves it attached.
                _funding = value
                OnPropertyChanged("Funding")
            End If
        End Set
    End Property
    Private _funding As Global.System.Guid

    <DataMember()> _
    Public Property UPID() As Global.System.String
        Get
            Return _uPID
        End Get
        Set(ByVal value As Global.System.String)
            If Not Object.Equals(_uPID, value) Then
                ChangeTracker.RecordOriginalValue("UPID", _uPID)
                _uPID = value
                OnPropertyChanged("UPID")
            End If
        End Set
    End Property
    Private _uPID As Global.System.String

    <DataMember()> _
    Public Property FreeSchoolMeals() As Global.System.Boolean
        Get
            Return _freeSchoolMeals
        End Get
        Set(ByVal value As Global.System.Boolean)
            If Not Object.Equals(_freeSchoolMeals, value) Then
                ChangeTracker.RecordOriginalValue("FreeSchoolMeals", _freeSchoolMeals)
                _freeSchoolMeals = value
                OnPropertyChanged("FreeSchoolMeals")
            End If
        End Set
    End Property
    Private _freeSchoolMeals As Global.System.Boolean

    ''' <summary>
    ''' Text kept apart from the Boolean hasSEN; nothing in this class keeps the two in step.
    ''' </summary>
    <DataMember()> _
    Public Property SEN() As Global.System.String
        Get
            Return _sEN
        End Get
        Set(ByVal value As Global.System.String)
            If Not Object.Equals(_sEN, value) Then
                ChangeTracker.RecordOriginalValue("SEN", _sEN)
                _sEN = value
                OnPropertyChanged("SEN")
            End If
        End Set
    End Property
    Private _sEN As Global.System.String

    ''' <summary>
    ''' Nullable key matched against tblEthnicGroup.EthnicGroup; FixuptblEthnicGroup sets it from
    ''' the linked group and sets it to Nothing when the group is cleared.
    ''' </summary>
    <DataMember()> _
    Public Property EthnicGroup() As Global.System.Nullable(Of Global.System.Guid)
        Get
            Return _ethnicGroup
        End Get
        Set(ByVal value As Global.System.Nullable(Of Global.System.Guid))
            If Not Object.Equals(_ethnicGroup, value) Then
                ChangeTracker.RecordOriginalValue("EthnicGroup", _ethnicGroup)
                If Not IsDeserializing Then
                    ' we don't want this validation occurring when we're materializing the object
                    ' because the object is in an inconsistent state until the entire graph of
                    ' objects has been materialized.
                    If Me.tblEthnicGroup IsNot Nothing AndAlso Not Object.Equals(Me.tblEthnicGroup.EthnicGroup, value) Then
                        Me.tblEthnicGroup = Nothing
                    End If
                End If
                _ethnicGroup = value
                OnPropertyChanged("EthnicGroup")
            End If
        End Set
    End Property
    Private _ethnicGroup As Global.System.Nullable(Of Global.System.Guid)

    <DataMember()> _
    Public Property LookedAfterChild() As Global.System.Boolean
        Get
            Return _lookedAfterChild
        End Get
        Set(ByVal value As Global.System.Boolean)
            If Not Object.Equals(_lookedAfterChild, value) Then
                ChangeTracker.RecordOriginalValue("LookedAfterChild", _lookedAfterChild)
                _lookedAfterChild = value
                OnPropertyChanged("LookedAfterChild")
            End If
        End Set
    End Property
    Private _lookedAfterChild As Global.System.Boolean

    <DataMember()> _
    Public Property EmergencyContactNo() As Global.System.String
        Get
            Return _emergencyContactNo
        End Get
        Set(ByVal value As Global.System.String)
            If Not Object.Equals(_emergencyContactNo, value) Then
                ChangeTracker.RecordOriginalValue("EmergencyContactNo", _emergencyContactNo)
                _emergencyContactNo = value
                OnPropertyChanged("EmergencyContactNo")
            End If
        End Set
    End Property
    Private _emergencyContactNo As Global.System.String

    ''' <summary>
    ''' An ordinary tracked flag; the constructor in tblPupil.vb starts it at True.
    ''' </summary>
    <DataMember()> _
    Public Property RequiresFinanceSync() As Global.System.Boolean
        Get
            Return _requiresFinanceSync
        End Get
        Set(ByVal value As Global.System.Boolean)
            If Not Object.Equals(_requiresFinanceSync, value) Then
                ChangeTracker.RecordOriginalValue("RequiresFinanceSync", _requiresFinanceSync)
                _requiresFinanceSync = value
                OnPropertyChanged("RequiresFinanceSync")
            End If
        End Set
    End Property
    Private _requiresFinanceSync As Global.System.Boolean

    ''' <summary>
    ''' Nullable key matched against the RelationshipType of
    ''' tblRelationshipTypeByParent1RelationshipType; it is separate from Parent1ContactID, so
    ''' changing the first parent does not touch it.
    ''' </summary>
    <DataMember()> _
    Public Property Parent1RelationshipType() As Global.System.Nullable(Of Global.System.Guid)
        Get
            Return _parent1RelationshipType
        End Get
        Set(ByVal value As Global.System.Nullable(Of Global.System.Guid))
            If Not Object.Equals(_parent1RelationshipType, value) Then
                ChangeTracker.RecordOriginalValue("Parent1RelationshipType", _parent1RelationshipType)
                If Not IsDeserializing Then
                    ' we don't want this validation occurring when we're materializing the object
                    ' because the object is in an inconsistent state until the entire graph of
                    ' objects has been materialized.
                    If Me.tblRelationshipTypeByParent1RelationshipType IsNot Nothing AndAlso Not Object.Equals(Me.tblRelationshipTypeByParent1RelationshipType.RelationshipType, value) Then
                        Me.tblRelationshipTypeByParent1RelationshipType = Nothing
                    End If
                End If
                _parent1RelationshipType = value
                OnPropertyChanged("Parent1RelationshipType")
            End If
        End Set
    End Property
    Private _parent1RelationshipType As Global.System.Nullable(Of Global.System.Guid)

    ''' <summary>
    ''' Counterpart for the second parent, tied to tblRelationshipTypeByParent2RelationshipType and
    ''' its Fixup method.
    ''' </summary>
    <DataMember()> _
    Public Property Parent2RelationshipType() As Global.System.Nullable(Of Global.System.Guid)
        Get
            Return _parent2RelationshipType
        End Get
        Set(ByVal value As Global.System.Nullable(Of Global.System.Guid))
            If Not Object.Equals(_parent2RelationshipType, value) Then
                ChangeTracker.RecordOriginalValue("Parent2RelationshipType", _parent2RelationshipType)
                If Not IsDeserializing Then
                    ' we don't want this validation occurring when we're materializing the object
                    ' because the object is in an inconsistent state until the entire graph of
                    ' objects has been materialized.
                    If Me.tblRelationshipTypeByParent2RelationshipType IsNot Nothing AndAlso Not Object.Equals(Me.tblRelationshipTypeByParent2RelationshipType.RelationshipType, value) Then
                        Me.tblRelationshipTypeByParent2RelationshipType = Nothing
                    End If
                End If
                _parent2RelationshipType = value
                OnPropertyChanged("Parent2RelationshipType")
            End If
        End Set
    End Property
    Private _parent2RelationshipType As Global.System.Nullable(Of Global.System.Guid)

    <DataMember()> _
    Public Property PeepRequired() As Global.System.Boolean
        Get
            Return _peepRequired
        End Get
        Set(ByVal value As Global.System.Boolean)
            If Not Object.Equals(_peepRequired, value) Then
                ChangeTracker.RecordOriginalValue("PeepRequired", _peepRequired)
                _peepRequired = value
                OnPropertyChanged("PeepRequired")
            End If
        End Set
    End Property
    Private _peepRequired As Global.System.Boolean

    <DataMember()> _
    Public Property Disability() As Global.System.Boolean
        Get
            Return _disability
        End Get
        Set(ByVal value As Global.System.Boolean)
            If Not Object.Equals(_disability, value) Then
                ChangeTracker.RecordOriginalValue("Disability", _disability)
                _disability = value
                OnPropertyChanged("Disability")
            End If
        End Set
    End Property
    Private _disability As Global.System.Boolean

    ''' <summary>
    ''' Stored independently of the SEN text; setting one does not change the other.
    ''' </summary>
    <DataMember()> _
    Public Property hasSEN() As Global.System.Boolean
        Get
            Return _hasSEN
        End Get
        Set(ByVal value As Global.System.Boolean)
            If Not Object.Equals(_hasSEN, value) Then
                ChangeTracker.RecordOriginalValue("hasSEN", _hasSEN)
                _hasSEN = value
                OnPropertyChanged("hasSEN")
            End If
        End Set
    End Property
    Private _hasSEN As Global.System.Boolean

    ''' <summary>
    ''' Read and written by GetArchive and SetArchive in tblPupil.vb, so archiving is an ordinary
    ''' tracked scalar change that marks the pupil Modified.
    ''' </summary>
    <DataMember()> _
    Public Property Archive() As Global.System.Boolean
        Get
            Return _archive
        End Get
        Set(ByVal value As Global.System.Boolean)
            If Not Object.Equals(_archive, value) Then
                ChangeTracker.RecordOriginalValue("Archive", _archive)
                _archive = value
                OnPropertyChanged("Archive")
            End If
        End Set
    End Property
    Private _archive As Global.System.Boolean

#End Region

#Region "Navigation Properties"

    ''' <summary>
    ''' Lazily created on first read with FixuptblActivityRateRuleResults attached, so a read never
    ''' returns Nothing and ClearNavigationProperties can call Clear without a null check.
    ''' </summary>
    <DataMember()> _
    Public Property tblActivityRateRuleResults() As TrackableCollection(Of tblActivityRateRuleResult)
        Get
            If _tblActivityRateRuleResults Is Nothing Then
                _tblActivityRateRuleResults = New TrackableCollection(Of tblActivityRateRuleResult)()
                AddHandler _tblActivityRateRuleResults.CollectionChanged, AddressOf FixuptblActivityRateRuleResults
            End If
            Return _tblActivityRateRuleResults
        End Get
        Set(ByVal value As TrackableCollection(Of tblActivityRateRuleResult))
            ' Replacement compares references, so assigning the collection already held is a
            ' no-op; any other replacement is refused while tracking is on.
            If Not Object.ReferenceEquals(_tblActivityRateRuleResults, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                ' The handler moves from the old collection to the new one so only the current
                ' collection drives fixups. Items already inside the new collection raise no
                ' CollectionChanged and so are not fixed up. Assigning Nothing is accepted, and
                ' the next read creates an empty collection.
                If _tblActivityRateRuleResults IsNot Nothing Then
                    RemoveHandler _tblActivityRateRuleResults.CollectionChanged, AddressOf FixuptblActivityRateRuleResults
                End If
                _tblActivityRateRuleResults = value
                If _tblActivityRateRuleResults IsNot Nothing Then
                    AddHandler _tblActivityRateRuleResults.CollectionChanged, AddressOf FixuptblActivityRateRuleResults
                End If
                ' Navigation changes only raise PropertyChanged; they do not move the tracker to
                ' Modified.
                OnNavigationPropertyChanged("tblActivityRateRuleResults")
            End If
        End Set
    End Property
    Private _tblActivityRateRuleResults As TrackableCollection(Of tblActivityRateRuleResult)

    ''' <summary>
    ''' Identifying one-to-one link: the pupil's key must equal the contact's ContactID, and
    ''' FixuptblContact copies that key into PupilID.
    ''' </summary>
    <DataMember()> _
     Public Property tblContact As tblContact
        Get
            Return _tblContact
        End Get
        Set(ByVal value As tblContact)
            If Not Object.ReferenceEquals(_tblContact, value) Then
                ' With tracking on and the pupil not Added, only a contact whose ContactID already
                ' equals PupilID may be linked; for example a tracked Unchanged pupil with key A
                ' accepts contact A and throws for contact B. Nothing may always be assigned.
                If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added AndAlso value IsNot Nothing Then
                    If Not Object.Equals(PupilID, value.ContactID) Then
                        Throw New InvalidOperationException("The principal end of an identifying relationship can only be changed when the dependent end is in the Added state.")
                    End If
                End If
                ' The previous contact is kept before the field changes so FixuptblContact can
                ' unlink it after the new one is in place.
                Dim previousValue As tblContact = _tblContact
                _tblContact = value
                FixuptblContact(previousValue)
                OnNavigationPropertyChanged("tblContact")
            End If
        End Set
    End Property
    Private _tblContact As tblContact

    ''' <summary>
    ''' Many-to-one link with no state check; FixuptblEthnicGroup moves this pupil between groups'
    ''' tblPupils lists and copies the group's key into EthnicGroup.
    ''' </summary>
    <DataMember()> _
    Public Property tblEthnicGroup As tblEthnicGroup
        Get
            Return _tblEthnicGroup
        End Get
        Set(ByVal value As tblEthnicGroup)
            If Not Object.ReferenceEquals(_tblEthnicGroup, value) Then
                Dim previousValue As tblEthnicGroup = _tblEthnicGroup
                _tblEthnicGroup = value
                FixuptblEthnicGroup(previousValue)
                OnNavigationPropertyChanged("tblEthnicGroup")
            End If
        End Set
    End Property
    Private _tblEthnicGroup As tblEthnicGroup

    ''' <summary>
    ''' Lazily created collection of tblEventDelegate children; FixuptblEventDelegates sets each
    ''' added item's tblPupil, and the setter keeps the same tracking-off and handler-swap rules as
    ''' tblActivityRateRuleResults.
    ''' </summary>
    <DataMember()> _
    Public Property tblEventDelegates() As TrackableCollection(Of tblEventDelegate)
        Get
            If _tblEventDelegates Is Nothing Then
                _tblEventDelegates = New TrackableCollection(Of tblEventDelegate)()
                AddHandler _tblEventDelegates.CollectionChanged, AddressOf FixuptblEventDelegates
            End If
            Return _tblEventDelegates
        End Get
        Set(ByVal value As TrackableCollection(Of tblEventDelegate))
            If Not Object.ReferenceEquals(_tblEventDelegates, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblEventDelegates IsNot Nothing Then
                    RemoveHandler _tblEventDelegates.CollectionChanged, AddressOf FixuptblEventDelegates
                End If
                _tblEventDelegates = value
                If _tblEventDelegates IsNot Nothing Then
                    AddHandler _tblEventDelegates.CollectionChanged, AddressOf FixuptblEventDelegates
                End If
                OnNavigationPropertyChanged("tblEventDelegates")
            End If
        End Set
    End Property
    Private _tblEventDelegates As TrackableCollection(Of tblEventDelegate)

    ''' <summary>
    ''' Exams of this pupil; reading creates the collection with FixuptblExams attached, and
    ''' replacing it is only allowed while tracking is off.
    ''' </summary>
    <DataMember()> _
    Public Property tblExams() As TrackableCollection(Of tblExam)
        Get
            If _tblExams Is Nothing Then
                _tblExams = New TrackableCollection(Of tblExam)()
                AddHandler _tblExams.CollectionChanged, AddressOf FixuptblExams
            End If
            Return _tblExams
        End Get
        Set(ByVal value As TrackableCollection(Of tblExam))
            If Not Object.ReferenceEquals(_tblExams, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblExams IsNot Nothing Then
                    RemoveHandler _tblExams.CollectionChanged, AddressOf FixuptblExams
                End If
                _tblExams = value
                If _tblExams IsNot Nothing Then
                    AddHandler _tblExams.CollectionChanged, AddressOf FixuptblExams
                End If
                OnNavigationPropertyChanged("tblExams")
            End If
        End Set
    End Property
    Private _tblExams As TrackableCollection(Of tblExam)

    ''' <summary>
    ''' Many-to-one link; FixuptblFunding keeps the funding's tblPupils list in step and copies its
    ''' Funding key, but keeps that key when the link is cleared.
    ''' </summary>
    <DataMember()> _
    Public Property tblFunding As tblFunding
        Get
            Return _tblFunding
        End Get
        Set(ByVal value As tblFunding)
            If Not Object.ReferenceEquals(_tblFunding, value) Then
                Dim previousValue As tblFunding = _tblFunding
                _tblFunding = value
                FixuptblFunding(previousValue)
                OnNavigationPropertyChanged("tblFunding")
            End If
        End Set
    End Property
    Private _tblFunding As tblFunding

    ''' <summary>
    ''' Group memberships; FixuptblGroupMembers is attached on first read and moves with the
    ''' collection when it is replaced while tracking is off.
    ''' </summary>
    <DataMember()> _
    Public Property tblGroupMembers() As TrackableCollection(Of tblGroupMember)
        Get
            If _tblGroupMembers Is Nothing Then
                _tblGroupMembers = New TrackableCollection(Of tblGroupMember)()
                AddHandler _tblGroupMembers.CollectionChanged, AddressOf FixuptblGroupMembers
            End If
            Return _tblGroupMembers
        End Get
        Set(ByVal value As TrackableCollection(Of tblGroupMember))
            If Not Object.ReferenceEquals(_tblGroupMembers, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblGroupMembers IsNot Nothing Then
                    RemoveHandler _tblGroupMembers.CollectionChanged, AddressOf FixuptblGroupMembers
                End If
                _tblGroupMembers = value
                If _tblGroupMembers IsNot Nothing Then
                    AddHandler _tblGroupMembers.CollectionChanged, AddressOf FixuptblGroupMembers
                End If
                OnNavigationPropertyChanged("tblGroupMembers")
            End If
        End Set
    End Property
    Private _tblGroupMembers As TrackableCollection(Of tblGroupMember)

    ''' <summary>
    ''' Group waiting-list entries, handled by FixuptblGroupWaitingLists with the same lazy creation
    ''' and replacement rules.
    ''' </summary>
    <DataMember()> _
    Public Property tblGroupWaitingLists() As TrackableCollection(Of tblGroupWaitingList)
        Get
            If _tblGroupWaitingLists Is Nothing Then
                _tblGroupWaitingLists = New TrackableCollection(Of tblGroupWaitingList)()
                AddHandler _tblGroupWaitingLists.CollectionChanged, AddressOf FixuptblGroupWaitingLists
            End If
            Return _tblGroupWaitingLists
        End Get
        Set(ByVal value As TrackableCollection(Of tblGroupWaitingList))
            If Not Object.ReferenceEquals(_tblGroupWaitingLists, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblGroupWaitingLists IsNot Nothing Then
                    RemoveHandler _tblGroupWaitingLists.CollectionChanged, AddressOf FixuptblGroupWaitingLists
                End If
                _tblGroupWaitingLists = value
                If _tblGroupWaitingLists IsNot Nothing Then
                    AddHandler _tblGroupWaitingLists.CollectionChanged, AddressOf FixuptblGroupWaitingLists
                End If
                OnNavigationPropertyChanged("tblGroupWaitingLists")
            End If
        End Set
    End Property
    Private _tblGroupWaitingLists As TrackableCollection(Of tblGroupWaitingList)

    ''' <summary>
    ''' Online tuition lines; FixuptblOnlineTuitionLines is wired to whichever collection this
    ''' property currently holds.
    ''' </summary>
    <DataMember()> _
    Public Property tblOnlineTuitionLines() As TrackableCollection(Of tblOnlineTuitionLine)
        Get
            If _tblOnlineTuitionLines Is Nothing Then
                _tblOnlineTuitionLines = New TrackableCollection(Of tblOnlineTuitionLine)()
                AddHandler _tblOnlineTuitionLines.CollectionChanged, AddressOf FixuptblOnlineTuitionLines
            End If
            Return _tblOnlineTuitionLines
        End Get
        Set(ByVal value As TrackableCollection(Of tblOnlineTuitionLine))
            If Not Object.ReferenceEquals(_tblOnlineTuitionLines, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblOnlineTuitionLines IsNot Nothing Then
                    RemoveHandler _tblOnlineTuitionLines.CollectionChanged, AddressOf FixuptblOnlineTuitionLines
                End If
                _tblOnlineTuitionLines = value
                If _tblOnlineTuitionLines IsNot Nothing Then
                    AddHandler _tblOnlineTuitionLines.CollectionChanged, AddressOf FixuptblOnlineTuitionLines
                End If
                OnNavigationPropertyChanged("tblOnlineTuitionLines")
            End If
        End Set
    End Property
    Private _tblOnlineTuitionLines As TrackableCollection(Of tblOnlineTuitionLine)

    ''' <summary>
    ''' First-parent link; FixuptblParentByParent1ContactID keeps the parent's
    ''' tblPupilByParent1ContactID list and Parent1ContactID in step.
    ''' </summary>
    <DataMember()> _
    Public Property tblParentByParent1ContactID As tblParent
        Get
            Return _tblParentByParent1ContactID
        End Get
        Set(ByVal value As tblParent)
            If Not Object.ReferenceEquals(_tblParentByParent1ContactID, value) Then
                Dim previousValue As tblParent = _tblParentByParent1ContactID
                _tblParentByParent1ContactID = value
                FixuptblParentByParent1ContactID(previousValue)
                OnNavigationPropertyChanged("tblParentByParent1ContactID")
            End If
        End Set
    End Property
    Private _tblParentByParent1ContactID As tblParent

    ''' <summary>
    ''' Second-parent link; FixuptblParentByParent2ContactID keeps the parent's
    ''' tblPupilByParent2ContactID list and Parent2ContactID in step.
    ''' </summary>
    <DataMember()> _
    Public Property tblParentByParent2ContactID As tblParent
        Get
            Return _tblParentByParent2ContactID
        End Get
        Set(ByVal value As tblParent)
            If Not Object.ReferenceEquals(_tblParentByParent2ContactID, value) Then
                Dim previousValue As tblParent = _tblParentByParent2ContactID
                _tblParentByParent2ContactID = value
                FixuptblParentByParent2ContactID(previousValue)
                OnNavigationPropertyChanged("tblParentByParent2ContactID")
            End If
        End Set
    End Property
    Private _tblParentByParent2ContactID As tblParent

    ''' <summary>
    ''' First-parent relationship type; FixuptblRelationshipTypeByParent1RelationshipType maintains
    ''' the type's inverse list and Parent1RelationshipType.
    ''' </summary>
    <DataMember()> _
    Public Property tblRelationshipTypeByParent1RelationshipType As tblRelationshipType
        Get
            Return _tblRelationshipTypeByParent1RelationshipType
        End Get
        Set(ByVal value As tblRelationshipType)
            If Not Object.ReferenceEquals(_tblRelationshipTypeByParent1RelationshipType, value) Then
                Dim previousValue As tblRelationshipType = _tblRelationshipTypeByParent1RelationshipType
                _tblRelationshipTypeByParent1RelationshipType = value
                FixuptblRelationshipTypeByParent1RelationshipType(previousValue)
                OnNavigationPropertyChanged("tblRelationshipTypeByParent1RelationshipType")
            End If
        End Set
    End Property
    Private _tblRelationshipTypeByParent1RelationshipType As tblRelationshipType

    ''' <summary>
    ''' Second-parent relationship type; FixuptblRelationshipTypeByParent2RelationshipType maintains
    ''' the type's inverse list and Parent2RelationshipType.
    ''' </summary>
    <DataMember()> _
    Public Property tblRelationshipTypeByParent2RelationshipType As tblRelationshipType
        Get
            Return _tblRelationshipTypeByParent2RelationshipType
        End Get
        Set(ByVal value As tblRelationshipType)
            If Not Object.ReferenceEquals(_tblRelationshipTypeByParent2RelationshipType, value) Then
                Dim previousValue As tblRelationshipType = _tblRelationshipTypeByParent2RelationshipType
                _tblRelationshipTypeByParent2RelationshipType = value
                FixuptblRelationshipTypeByParent2RelationshipType(previousValue)
                OnNavigationPropertyChanged("tblRelationshipTypeByParent2RelationshipType")
            End If
        End Set
    End Property
    Private _tblRelationshipTypeByParent2RelationshipType As tblRelationshipType

    ''' <summary>
    ''' Pupil applications; reading creates the collection with FixuptblPupilApplications attached,
    ''' and replacement throws while tracking is on.
    ''' </summary>
    <DataMember()> _
    Public Property tblPupilApplications() As TrackableCollection(Of tblPupilApplication)
        Get
            If _tblPupilApplications Is Nothing Then
                _tblPupilApplications = New TrackableCollection(Of tblPupilApplication)()
                AddHandler _tblPupilApplications.CollectionChanged, AddressOf FixuptblPupilApplications
            End If
            Return _tblPupilApplications
        End Get
        Set(ByVal value As TrackableCollection(Of tblPupilApplication))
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
    ''' Pupil paths, handled by FixuptblPupilPaths under the same creation and replacement rules.
    ''' </summary>
    <DataMember()> _
    Public Property tblPupilPaths() As TrackableCollection(Of tblPupilPath)
        Get
            If _tblPupilPaths Is Nothing Then
                _tblPupilPaths = New TrackableCollection(Of tblPupilPath)()
                AddHandler _tblPupilPaths.CollectionChanged, AddressOf FixuptblPupilPaths
            End If
            Return _tblPupilPaths
        End Get
        Set(ByVal value As TrackableCollection(Of tblPupilPath))
            If Not Object.ReferenceEquals(_tblPupilPaths, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblPupilPaths IsNot Nothing Then
                    RemoveHandler _tblPupilPaths.CollectionChanged, AddressOf FixuptblPupilPaths
                End If
                _tblPupilPaths = value
                If _tblPupilPaths IsNot Nothing Then
                    AddHandler _tblPupilPaths.CollectionChanged, AddressOf FixuptblPupilPaths
                End If
                OnNavigationPropertyChanged("tblPupilPaths")
            End If
        End Set
    End Property
    Private _tblPupilPaths As TrackableCollection(Of tblPupilPath)

    ''' <summary>
    ''' School links of the pupil; FixuptblPupilSchools follows the collection through any
    ''' replacement made while tracking is off.
    ''' </summary>
    <DataMember()> _
    Public Property tblPupilSchools() As TrackableCollection(Of tblPupilSchool)
        Get
            If _tblPupilSchools Is Nothing Then
                _tblPupilSchools = New TrackableCollection(Of tblPupilSchool)()
                AddHandler _tblPupilSchools.CollectionChanged, AddressOf FixuptblPupilSchools
            End If
            Return _tblPupilSchools
        End Get
        Set(ByVal value As TrackableCollection(Of tblPupilSchool))
            If Not Object.ReferenceEquals(_tblPupilSchools, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblPupilSchools IsNot Nothing Then
                    RemoveHandler _tblPupilSchools.CollectionChanged, AddressOf FixuptblPupilSchools
                End If
                _tblPupilSchools = value
                If _tblPupilSchools IsNot Nothing Then
                    AddHandler _tblPupilSchools.CollectionChanged, AddressOf FixuptblPupilSchools
                End If
                OnNavigationPropertyChanged("tblPupilSchools")
            End If
        End Set
    End Property
    Private _tblPupilSchools As TrackableCollection(Of tblPupilSchool)

    ''' <summary>
    ''' Tuition records; FixuptblPupilTuitions sets tblPupil on each added item and records changes
    ''' while tracked.
    ''' </summary>
    <DataMember()> _
    Public Property tblPupilTuitions() As TrackableCollection(Of tblPupilTuition)
        Get
            If _tblPupilTuitions Is Nothing Then
                _tblPupilTuitions = New TrackableCollection(Of tblPupilTuition)()
                AddHandler _tblPupilTuitions.CollectionChanged, AddressOf FixuptblPupilTuitions
            End If
            Return _tblPupilTuitions
        End Get
        Set(ByVal value As TrackableCollection(Of tblPupilTuition))
            If Not Object.ReferenceEquals(_tblPupilTuitions, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblPupilTuitions IsNot Nothing Then
                    RemoveHandler _tblPupilTuitions.CollectionChanged, AddressOf FixuptblPupilTuitions
                End If
                _tblPupilTuitions = value
                If _tblPupilTuitions IsNot Nothing Then
                    AddHandler _tblPupilTuitions.CollectionChanged, AddressOf FixuptblPupilTuitions
                End If
                OnNavigationPropertyChanged("tblPupilTuitions")
            End If
        End Set
    End Property
    Private _tblPupilTuitions As TrackableCollection(Of tblPupilTuition)

    ''' <summary>
    ''' Tuition credits, handled by FixuptblPupilTuitionCredits with the same lazy creation and
    ''' handler swap.
    ''' </summary>
    <DataMember()> _
    Public Property tblPupilTuitionCredits() As TrackableCollection(Of tblPupilTuitionCredit)
        Get
            If _tblPupilTuitionCredits Is Nothing Then
                _tblPupilTuitionCredits = New TrackableCollection(Of tblPupilTuitionCredit)()
                AddHandler _tblPupilTuitionCredits.CollectionChanged, AddressOf FixuptblPupilTuitionCredits
            End If
            Return _tblPupilTuitionCredits
        End Get
        Set(ByVal value As TrackableCollection(Of tblPupilTuitionCredit))
            If Not Object.ReferenceEquals(_tblPupilTuitionCredits, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblPupilTuitionCredits IsNot Nothing Then
                    RemoveHandler _tblPupilTuitionCredits.CollectionChanged, AddressOf FixuptblPupilTuitionCredits
                End If
                _tblPupilTuitionCredits = value
                If _tblPupilTuitionCredits IsNot Nothing Then
                    AddHandler _tblPupilTuitionCredits.CollectionChanged, AddressOf FixuptblPupilTuitionCredits
                End If
                OnNavigationPropertyChanged("tblPupilTuitionCredits")
            End If
        End Set
    End Property
    Private _tblPupilTuitionCredits As TrackableCollection(Of tblPupilTuitionCredit)

    ''' <summary>
    ''' Pupil waiting-list entries; FixuptblPupilWaitingLists is attached on first read.
    ''' </summary>
    <DataMember()> _
    Public Property tblPupilWaitingLists() As TrackableCollection(Of tblPupilWaitingList)
        Get
            If _tblPupilWaitingLists Is Nothing Then
                _tblPupilWaitingLists = New TrackableCollection(Of tblPupilWaitingList)()
                AddHandler _tblPupilWaitingLists.CollectionChanged, AddressOf FixuptblPupilWaitingLists
            End If
            Return _tblPupilWaitingLists
        End Get
        Set(ByVal value As TrackableCollection(Of tblPupilWaitingList))
            If Not Object.ReferenceEquals(_tblPupilWaitingLists, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblPupilWaitingLists IsNot Nothing Then
                    RemoveHandler _tblPupilWaitingLists.CollectionChanged, AddressOf FixuptblPupilWaitingLists
                End If
                _tblPupilWaitingLists = value
                If _tblPupilWaitingLists IsNot Nothing Then
                    AddHandler _tblPupilWaitingLists.CollectionChanged, AddressOf FixuptblPupilWaitingLists
                End If
                OnNavigationPropertyChanged("tblPupilWaitingLists")
            End If
        End Set
    End Property
    Private _tblPupilWaitingLists As TrackableCollection(Of tblPupilWaitingList)

    ''' <summary>
    ''' Resource applications; replacement is refused while tracking is on, and
    ''' FixuptblResourceApplications moves to the new collection otherwise.
    ''' </summary>
    <DataMember()> _
    Public Property tblResourceApplications() As TrackableCollection(Of tblResourceApplication)
        Get
            If _tblResourceApplications Is Nothing Then
                _tblResourceApplications = New TrackableCollection(Of tblResourceApplication)()
                AddHandler _tblResourceApplications.CollectionChanged, AddressOf FixuptblResourceApplications
            End If
            Return _tblResourceApplications
        End Get
        Set(ByVal value As TrackableCollection(Of tblResourceApplication))
            If Not Object.ReferenceEquals(_tblResourceApplications, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblResourceApplications IsNot Nothing Then
                    RemoveHandler _tblResourceApplications.CollectionChanged, AddressOf FixuptblResourceApplications
                End If
                _tblResourceApplications = value
                If _tblResourceApplications IsNot Nothing Then
                    AddHandler _tblResourceApplications.CollectionChanged, AddressOf FixuptblResourceApplications
                End If
                OnNavigationPropertyChanged("tblResourceApplications")
            End If
        End Set
    End Property
    Private _tblResourceApplications As TrackableCollection(Of tblResourceApplication)

    ''' <summary>
    ''' Resource hire loans, handled by FixuptblResourceHireLoans.
    ''' </summary>
    <DataMember()> _
    Public Property tblResourceHireLoans() As TrackableCollection(Of tblResourceHireLoan)
        Get
            If _tblResourceHireLoans Is Nothing Then
                _tblResourceHireLoans = New TrackableCollection(Of tblResourceHireLoan)()
                AddHandler _tblResourceHireLoans.CollectionChanged, AddressOf FixuptblResourceHireLoans
            End If
            Return _tblResourceHireLoans
        End Get
        Set(ByVal value As TrackableCollection(Of tblResourceHireLoan))
            If Not Object.ReferenceEquals(_tblResourceHireLoans, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblResourceHireLoans IsNot Nothing Then
                    RemoveHandler _tblResourceHireLoans.CollectionChanged, AddressOf FixuptblResourceHireLoans
                End If
                _tblResourceHireLoans = value
                If _tblResourceHireLoans IsNot Nothing Then
                    AddHandler _tblResourceHireLoans.CollectionChanged, AddressOf FixuptblResourceHireLoans
                End If
                OnNavigationPropertyChanged("tblResourceHireLoans")
            End If
        End Set
    End Property
    Private _tblResourceHireLoans As TrackableCollection(Of tblResourceHireLoan)

    ''' <summary>
    ''' Subscription applications; FixuptblSubscriptionApplications sets each added item's tblPupil.
    ''' </summary>
    <DataMember()> _
    Public Property tblSubscriptionApplications() As TrackableCollection(Of tblSubscriptionApplication)
        Get
            If _tblSubscriptionApplications Is Nothing Then
                _tblSubscriptionApplications = New TrackableCollection(Of tblSubscriptionApplication)()
                AddHandler _tblSubscriptionApplications.CollectionChanged, AddressOf FixuptblSubscriptionApplications
            End If
            Return _tblSubscriptionApplications
        End Get
        Set(ByVal value As TrackableCollection(Of tblSubscriptionApplication))
            If Not Object.ReferenceEquals(_tblSubscriptionApplications, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblSubscriptionApplications IsNot Nothing Then
                    RemoveHandler _tblSubscriptionApplications.CollectionChanged, AddressOf FixuptblSubscriptionApplications
                End If
                _tblSubscriptionApplications = value
                If _tblSubscriptionApplications IsNot Nothing Then
                    AddHandler _tblSubscriptionApplications.CollectionChanged, AddressOf FixuptblSubscriptionApplications
                End If
                OnNavigationPropertyChanged("tblSubscriptionApplications")
            End If
        End Set
    End Property
    Private _tblSubscriptionApplications As TrackableCollection(Of tblSubscriptionApplication)

    ''' <summary>
    ''' Subscription memberships, handled by FixuptblSubscriptionMembers under the same rules.
    ''' </summary>
    <DataMember()> _
    Public Property tblSubscriptionMembers() As TrackableCollection(Of tblSubscriptionMember)
        Get
            If _tblSubscriptionMembers Is Nothing Then
                _tblSubscriptionMembers = New TrackableCollection(Of tblSubscriptionMember)()
                AddHandler _tblSubscriptionMembers.CollectionChanged, AddressOf FixuptblSubscriptionMembers
            End If
            Return _tblSubscriptionMembers
        End Get
        Set(ByVal value As TrackableCollection(Of tblSubscriptionMember))
            If Not Object.ReferenceEquals(_tblSubscriptionMembers, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblSubscriptionMembers IsNot Nothing Then
                    RemoveHandler _tblSubscriptionMembers.CollectionChanged, AddressOf FixuptblSubscriptionMembers
                End If
                _tblSubscriptionMembers = value
                If _tblSubscriptionMembers IsNot Nothing Then
                    AddHandler _tblSubscriptionMembers.CollectionChanged, AddressOf FixuptblSubscriptionMembers
                End If
                OnNavigationPropertyChanged("tblSubscriptionMembers")
            End If
        End Set
    End Property
    Private _tblSubscriptionMembers As TrackableCollection(Of tblSubscriptionMember)

    ''' <summary>
    ''' Invoice lines; FixuptblDLInvoiceLines is attached on first read and follows any replacement
    ''' made while tracking is off.
    ''' </summary>
    <DataMember()> _
    Public Property tblDLInvoiceLines() As TrackableCollection(Of tblDLInvoiceLine)
        Get
            If _tblDLInvoiceLines Is Nothing Then
                _tblDLInvoiceLines = New TrackableCollection(Of tblDLInvoiceLine)()
                AddHandler _tblDLInvoiceLines.CollectionChanged, AddressOf FixuptblDLInvoiceLines
            End If
            Return _tblDLInvoiceLines
        End Get
        Set(ByVal value As TrackableCollection(Of tblDLInvoiceLine))
            If Not Object.ReferenceEquals(_tblDLInvoiceLines, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblDLInvoiceLines IsNot Nothing Then
                    RemoveHandler _tblDLInvoiceLines.CollectionChanged, AddressOf FixuptblDLInvoiceLines
                End If
                _tblDLInvoiceLines = value
                If _tblDLInvoiceLines IsNot Nothing Then
                    AddHandler _tblDLInvoiceLines.CollectionChanged, AddressOf FixuptblDLInvoiceLines
                End If
                OnNavigationPropertyChanged("tblDLInvoiceLines")
            End If
        End Set
    End Property
    Private _tblDLInvoiceLines As TrackableCollection(Of tblDLInvoiceLine)

#End Region

#Region "ChangeTracking"

    ''' <summary>
    ''' Runs for scalar changes whether or not tracking is enabled. Added and Deleted are kept, so
    ''' editing a new pupil leaves it Added and editing a deleted one does not revive it; any other
    ''' state becomes Modified.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
        If ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted Then
            ChangeTracker.State = ObjectState.Modified
        End If
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' The Fixup methods record original references and collection changes themselves, so this only
    ''' notifies listeners.
    ''' </summary>
    Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Private, yet it implements INotifyPropertyChanged.PropertyChanged, so listeners subscribe
    ''' through the interface.
    ''' </summary>
    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    <DataMember()> _
    Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
        Get
            ' Created on first access and wired to HandleObjectStateChanging, so the first setter
            ' call, even inside the constructor, produces a tracker.
            If (Me._changeTracker Is Nothing) Then
                Me._changeTracker = New ObjectChangeTracker()
                AddHandler Me._changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            Return Me._changeTracker
        End Get
        Set(ByVal value As ObjectChangeTracker)
            ' Swapping trackers moves the subscription so only the current tracker's state changes
            ' reach HandleObjectStateChanging; assigning Nothing is accepted, and the next read
            ' creates a fresh tracker.
            If (Not (Me._changeTracker) Is Nothing) Then
                RemoveHandler Me._changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            Me._changeTracker = value
            If (Not (Me._changeTracker) Is Nothing) Then
                AddHandler Me._changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
        End Set
    End Property
    ''' <summary>
    ''' NonSerialized governs formatter-based serialization of this field; the
    ''' DataContractSerializer works through the DataMember ChangeTracker property instead.
    ''' </summary>
    <NonSerialized()> _
    Private _changeTracker As ObjectChangeTracker

    Private Sub HandleObjectStateChanging(ByVal sender As Object, ByVal e As ObjectStateChangingEventArgs)
        ' Only a move to Deleted reacts: ClearNavigationProperties sets each reference navigation
        ' to Nothing and empties each collection.
        If e.NewState = ObjectState.Deleted Then
            ClearNavigationProperties()
        End If
    End Sub

    'This entity type is the dependent end in at least one association that performs cascade deletes.
    'This event handler will process notifications that occur when the principal end is deleted.
    Friend Sub HandleCascadeDelete(ByVal sender As Object, ByVal e As ObjectStateChangingEventArgs)
        ' The sender is not inspected; only NewState decides, and a principal moving to Deleted
        ' makes MarkAsDeleted run on this pupil.
        If e.NewState = ObjectState.Deleted Then
            Me.MarkAsDeleted()
        End If
    End Sub

#End Region

#Region "Deserialization Methods"

    ''' <summary>
    ''' True only between OnDeserializingMethod and OnDeserializedMethod; while it is set, every
    ''' Fixup method returns at once and the key setters skip their navigation check.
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
    Public Sub OnDeserializingMethod(ByVal context As System.Runtime.Serialization.StreamingContext)
        ' Set before any member is assigned; every Fixup method and key setter checks this flag
        ' first.
        IsDeserializing = True
    End Sub

    <OnDeserialized()> _
    Public Sub OnDeserializedMethod(ByVal context As System.Runtime.Serialization.StreamingContext)
        ' Cleared once the whole object is read, then tracking is switched on, so a deserialized
        ' pupil, including one from Clone, throws on key changes outside the Added state and on
        ' collection replacement.
        IsDeserializing = False
        ChangeTracker.ChangeTrackingEnabled = True
    End Sub

#End Region

#Region "Navigation Fixup"

    ''' <summary>
    ''' Reading each collection property creates it if needed, so Clear always has a target. Setting
    ''' a reference to Nothing runs its Fixup method: EthnicGroup, Parent1ContactID,
    ''' Parent2ContactID, Parent1RelationshipType and Parent2RelationshipType become Nothing, while
    ''' PupilID and Funding keep their values.
    ''' </summary>
    Protected Overridable Sub ClearNavigationProperties()
        Me.tblActivityRateRuleResults.Clear()
        Me.tblContact = Nothing
        Me.tblEthnicGroup = Nothing
        Me.tblEventDelegates.Clear()
        Me.tblExams.Clear()
        Me.tblFunding = Nothing
        Me.tblGroupMembers.Clear()
        Me.tblGroupWaitingLists.Clear()
        Me.tblOnlineTuitionLines.Clear()
        Me.tblParentByParent1ContactID = Nothing
        Me.tblParentByParent2ContactID = Nothing
        Me.tblRelationshipTypeByParent1RelationshipType = Nothing
        Me.tblRelationshipTypeByParent2RelationshipType = Nothing
        Me.tblPupilApplications.Clear()
        Me.tblPupilPaths.Clear()
        Me.tblPupilSchools.Clear()
        Me.tblPupilTuitions.Clear()
        Me.tblPupilTuitionCredits.Clear()
        Me.tblPupilWaitingLists.Clear()
        Me.tblResourceApplications.Clear()
        Me.tblResourceHireLoans.Clear()
        Me.tblSubscriptionApplications.Clear()
        Me.tblSubscriptionMembers.Clear()
        Me.tblDLInvoiceLines.Clear()
    End Sub

    ''' <summary>
    ''' Keeps both sides of the contact link in step: unlinks the previous contact, points the new
    ''' one back here and takes its key, then records the reference change while tracking is on.
    ''' </summary>
    Private Sub FixuptblContact(ByVal previousValue As tblContact)
        If Me.IsDeserializing Then
            Return
        End If

        ' The old contact is unlinked only if it still points at this pupil, so a contact already
        ' moved to another pupil keeps that link.
        If previousValue IsNot Nothing AndAlso Object.ReferenceEquals(previousValue.tblPupil, Me) Then
            previousValue.tblPupil = Nothing
        End If

        If Me.tblContact IsNot Nothing Then
            Me.tblContact.tblPupil = Me
            ' Takes the key from the contact. With tracking on and the pupil not Added, the
            ' tblContact setter has already required ContactID = PupilID, so this changes nothing
            ' and cannot hit the key-change exception; otherwise the pupil adopts the contact's
            ' key.
            PupilID = Me.tblContact.ContactID
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            ' Trace with tracking on: contact A replaced by B records A as the original; switching
            ' back to A finds A stored and removes the entry, so A to B to A leaves no recorded
            ' reference change.
            If ChangeTracker.OriginalValues.ContainsKey("tblContact") _
                        AndAlso (ChangeTracker.OriginalValues("tblContact") Is Me.tblContact) Then
                ChangeTracker.OriginalValues.Remove("tblContact")
            Else
                ChangeTracker.RecordOriginalValue("tblContact", previousValue)
            End If
            ' A tracked pupil starts tracking on the contact it links to, so both ends record
            ' changes from then on.
            If Me.tblContact IsNot Nothing AndAlso Not Me.tblContact.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblContact.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' skipKeys defaults to False and the navigation setter passes only previousValue, so clearing
    ''' tblEthnicGroup also clears EthnicGroup.
    ''' </summary>
    Private Sub FixuptblEthnicGroup(ByVal previousValue As tblEthnicGroup, Optional ByVal skipKeys As Boolean = False)
        If Me.IsDeserializing Then
            Return
        End If

        ' Contains checks keep the lists free of duplicates: if the group already lists this
        ' pupil, for instance because it was added from the group's side, the Add below is
        ' skipped.
        If previousValue IsNot Nothing AndAlso previousValue.tblPupils.Contains(Me) Then
            previousValue.tblPupils.Remove(Me)
        End If

        If Me.tblEthnicGroup IsNot Nothing Then
            If Not Me.tblEthnicGroup.tblPupils.Contains(Me) Then
                Me.tblEthnicGroup.tblPupils.Add(Me)
            End If

            ' Key copied from the linked group; the EthnicGroup setter then finds the same group
            ' with a matching key and leaves it linked.
            EthnicGroup = Me.tblEthnicGroup.EthnicGroup
        ElseIf Not skipKeys Then
            ' Reached when the group is cleared, including from the EthnicGroup setter's own
            ' detach, which then overwrites this Nothing with the requested key.
            EthnicGroup = Nothing
        End If

        ' Same original-value bookkeeping as FixuptblContact, under the name tblEthnicGroup; a
        ' tracked pupil also starts tracking on the linked group.
        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblEthnicGroup") _
                        AndAlso (ChangeTracker.OriginalValues("tblEthnicGroup") Is Me.tblEthnicGroup) Then
                ChangeTracker.OriginalValues.Remove("tblEthnicGroup")
            Else
                ChangeTracker.RecordOriginalValue("tblEthnicGroup", previousValue)
            End If
            If Me.tblEthnicGroup IsNot Nothing AndAlso Not Me.tblEthnicGroup.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblEthnicGroup.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Unlike the other many-to-one fixups, there is no skipKeys parameter and no branch for a
    ''' cleared link, so unlinking keeps the Funding Guid.
    ''' </summary>
    Private Sub FixuptblFunding(ByVal previousValue As tblFunding)
        If Me.IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblPupils.Contains(Me) Then
            previousValue.tblPupils.Remove(Me)
        End If

        If Me.tblFunding IsNot Nothing Then
            If Not Me.tblFunding.tblPupils.Contains(Me) Then
                Me.tblFunding.tblPupils.Add(Me)
            End If

            ' Copies the funding's key; the Funding setter sees the same entity linked with an
            ' equal key and leaves it attached.
            Funding = Me.tblFunding.Funding
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblFunding") _
                        AndAlso (ChangeTracker.OriginalValues("tblFunding") Is Me.tblFunding) Then
                ChangeTracker.OriginalValues.Remove("tblFunding")
            Else
                ' previousValue is Nothing when a first funding is linked, and that Nothing is
                ' what gets recorded as the original reference.
                ChangeTracker.RecordOriginalValue("tblFunding", previousValue)
            End If
            If Me.tblFunding IsNot Nothing AndAlso Not Me.tblFunding.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblFunding.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Keeps the first-parent link, the parent's tblPupilByParent1ContactID list and
    ''' Parent1ContactID in step, in the same order as FixuptblEthnicGroup.
    ''' </summary>
    Private Sub FixuptblParentByParent1ContactID(ByVal previousValue As tblParent, Optional ByVal skipKeys As Boolean = False)
        If Me.IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblPupilByParent1ContactID.Contains(Me) Then
            previousValue.tblPupilByParent1ContactID.Remove(Me)
        End If

        If Me.tblParentByParent1ContactID IsNot Nothing Then
            If Not Me.tblParentByParent1ContactID.tblPupilByParent1ContactID.Contains(Me) Then
                Me.tblParentByParent1ContactID.tblPupilByParent1ContactID.Add(Me)
            End If

            ' Copying ParentID goes through the Parent1ContactID setter, which sees the same
            ' parent with a matching key and keeps it.
            Parent1ContactID = Me.tblParentByParent1ContactID.ParentID
        ElseIf Not skipKeys Then
            ' Reached when the parent is cleared, including from the Parent1ContactID setter's
            ' detach, which then overwrites this Nothing with the requested key.
            Parent1ContactID = Nothing
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblParentByParent1ContactID") _
                        AndAlso (ChangeTracker.OriginalValues("tblParentByParent1ContactID") Is Me.tblParentByParent1ContactID) Then
                ChangeTracker.OriginalValues.Remove("tblParentByParent1ContactID")
            Else
                ChangeTracker.RecordOriginalValue("tblParentByParent1ContactID", previousValue)
            End If
            If Me.tblParentByParent1ContactID IsNot Nothing AndAlso Not Me.tblParentByParent1ContactID.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblParentByParent1ContactID.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Second-parent counterpart, using tblPupilByParent2ContactID and Parent2ContactID.
    ''' </summary>
    Private Sub FixuptblParentByParent2ContactID(ByVal previousValue As tblParent, Optional ByVal skipKeys As Boolean = False)
        If Me.IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblPupilByParent2ContactID.Contains(Me) Then
            previousValue.tblPupilByParent2ContactID.Remove(Me)
        End If

        If Me.tblParentByParent2ContactID IsNot Nothing Then
            If Not Me.tblParentByParent2ContactID.tblPupilByParent2ContactID.Contains(Me) Then
                Me.tblParentByParent2ContactID.tblPupilByParent2ContactID.Add(Me)
            End If

            ' The Parent2ContactID setter finds the matching parent still linked and stores the
            ' copied ParentID without detaching it.
            Parent2ContactID = Me.tblParentByParent2ContactID.ParentID
        ElseIf Not skipKeys Then
            Parent2ContactID = Nothing
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblParentByParent2ContactID") _
                        AndAlso (ChangeTracker.OriginalValues("tblParentByParent2ContactID") Is Me.tblParentByParent2ContactID) Then
                ChangeTracker.OriginalValues.Remove("tblParentByParent2ContactID")
            Else
                ChangeTracker.RecordOriginalValue("tblParentByParent2ContactID", previousValue)
            End If
            If Me.tblParentByParent2ContactID IsNot Nothing AndAlso Not Me.tblParentByParent2ContactID.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblParentByParent2ContactID.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Keeps the first relationship-type link, the type's tblPupilByParent1RelationshipType list
    ''' and Parent1RelationshipType in step.
    ''' </summary>
    Private Sub FixuptblRelationshipTypeByParent1RelationshipType(ByVal previousValue As tblRelationshipType, Optional ByVal skipKeys As Boolean = False)
        If Me.IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblPupilByParent1RelationshipType.Contains(Me) Then
            previousValue.tblPupilByParent1RelationshipType.Remove(Me)
        End If

        If Me.tblRelationshipTypeByParent1RelationshipType IsNot Nothing Then
            If Not Me.tblRelationshipTypeByParent1RelationshipType.tblPupilByParent1RelationshipType.Contains(Me) Then
                Me.tblRelationshipTypeByParent1RelationshipType.tblPupilByParent1RelationshipType.Add(Me)
            End If

            ' Copies the type's key; because it matches the linked type, the setter's detach check
            ' does nothing.
            Parent1RelationshipType = Me.tblRelationshipTypeByParent1RelationshipType.RelationshipType
        ElseIf Not skipKeys Then
            Parent1RelationshipType = Nothing
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblRelationshipTypeByParent1RelationshipType") _
                        AndAlso (ChangeTracker.OriginalValues("tblRelationshipTypeByParent1RelationshipType") Is Me.tblRelationshipTypeByParent1RelationshipType) Then
                ChangeTracker.OriginalValues.Remove("tblRelationshipTypeByParent1RelationshipType")
            Else
                ChangeTracker.RecordOriginalValue("tblRelationshipTypeByParent1RelationshipType", previousValue)
            End If
            If Me.tblRelationshipTypeByParent1RelationshipType IsNot Nothing AndAlso Not Me.tblRelationshipTypeByParent1RelationshipType.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblRelationshipTypeByParent1RelationshipType.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Second-parent counterpart, using tblPupilByParent2RelationshipType and
    ''' Parent2RelationshipType.
    ''' </summary>
    Private Sub FixuptblRelationshipTypeByParent2RelationshipType(ByVal previousValue As tblRelationshipType, Optional ByVal skipKeys As Boolean = False)
        If Me.IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblPupilByParent2RelationshipType.Contains(Me) Then
            previousValue.tblPupilByParent2RelationshipType.Remove(Me)
        End If

        If Me.tblRelationshipTypeByParent2RelationshipType IsNot Nothing Then
            If Not Me.tblRelationshipTypeByParent2RelationshipType.tblPupilByParent2RelationshipType.Contains(Me) Then
                Me.tblRelationshipTypeByParent2RelationshipType.tblPupilByParent2RelationshipType.Add(Me)
            End If

            Parent2RelationshipType = Me.tblRelationshipTypeByParent2RelationshipType.RelationshipType
        ElseIf Not skipKeys Then
            ' Clearing the second relationship type also clears its key unless a caller passes
            ' skipKeys True; the navigation setter never does.
            Parent2RelationshipType = Nothing
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblRelationshipTypeByParent2RelationshipType") _
                        AndAlso (ChangeTracker.OriginalValues("tblRelationshipTypeByParent2RelationshipType") Is Me.tblRelationshipTypeByParent2RelationshipType) Then
                ChangeTracker.OriginalValues.Remove("tblRelationshipTypeByParent2RelationshipType")
            Else
                ChangeTracker.RecordOriginalValue("tblRelationshipTypeByParent2RelationshipType", previousValue)
            End If
            If Me.tblRelationshipTypeByParent2RelationshipType IsNot Nothing AndAlso Not Me.tblRelationshipTypeByParent2RelationshipType.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblRelationshipTypeByParent2RelationshipType.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' CollectionChanged handler for tblActivityRateRuleResults: added items are pointed at this
    ''' pupil, removed items are released if they still point here, and while this pupil is tracked
    ''' both kinds are reported to its tracker under the collection's property name.
    ''' </summary>
    Private Sub FixuptblActivityRateRuleResults(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
        If Me.IsDeserializing Then
            Return
        End If

        ' Each list is checked on its own, additions before removals, so a notification carrying
        ' both handles both; one carrying neither list, such as a plain Reset, changes nothing
        ' here.
        If e.NewItems IsNot Nothing Then
            For Each item As tblActivityRateRuleResult In e.NewItems
                ' Unconditional, so an item taken from another pupil's collection now points here.
                item.tblPupil = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    ' Only when this pupil is tracked does the item start tracking, and it does so
                    ' before its addition is recorded.
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If

                    ChangeTracker.RecordAdditionToCollectionProperties("tblActivityRateRuleResults", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblActivityRateRuleResult In e.OldItems
                ' Trace: an item added to pupil B's collection gets tblPupil = B; removing it
                ' afterwards from this pupil's collection fails this check, so its link to B
                ' survives.
                If Object.ReferenceEquals(item.tblPupil, Me) Then
                    item.tblPupil = Nothing
                End If
                ' Removals are reported only while this pupil is tracked, whatever the item's own
                ' tracking state.
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblActivityRateRuleResults", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same handler shape for tblEventDelegate items; the name handed to the tracker matches the
    ''' property name tblEventDelegates.
    ''' </summary>
    Private Sub FixuptblEventDelegates(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
        If Me.IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblEventDelegate In e.NewItems
                item.tblPupil = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If

                    ChangeTracker.RecordAdditionToCollectionProperties("tblEventDelegates", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblEventDelegate In e.OldItems
                If Object.ReferenceEquals(item.tblPupil, Me) Then
                    item.tblPupil = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblEventDelegates", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Exam items follow the same rules: added ones point here, removed ones are released only if
    ''' they still point here.
    ''' </summary>
    Private Sub FixuptblExams(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
        If Me.IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblExam In e.NewItems
                item.tblPupil = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblExams", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblExam In e.OldItems
                If Object.ReferenceEquals(item.tblPupil, Me) Then
                    item.tblPupil = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblExams", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Handler for group memberships; tracking of each new member starts only when this pupil is
    ''' tracked.
    ''' </summary>
    Private Sub FixuptblGroupMembers(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
        If Me.IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblGroupMember In e.NewItems
                item.tblPupil = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If

                    ChangeTracker.RecordAdditionToCollectionProperties("tblGroupMembers", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblGroupMember In e.OldItems
                If Object.ReferenceEquals(item.tblPupil, Me) Then
                    item.tblPupil = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblGroupMembers", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Handler for group waiting-list entries, reporting under the name tblGroupWaitingLists.
    ''' </summary>
    Private Sub FixuptblGroupWaitingLists(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
        If Me.IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblGroupWaitingList In e.NewItems
                item.tblPupil = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If

                    ChangeTracker.RecordAdditionToCollectionProperties("tblGroupWaitingLists", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblGroupWaitingList In e.OldItems
                If Object.ReferenceEquals(item.tblPupil, Me) Then
                    item.tblPupil = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblGroupWaitingLists", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Handler for online tuition lines; an item moved in from another pupil is re-pointed here
    ''' unconditionally.
    ''' </summary>
    Private Sub FixuptblOnlineTuitionLines(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
        If Me.IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblOnlineTuitionLine In e.NewItems
                item.tblPupil = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If

                    ChangeTracker.RecordAdditionToCollectionProperties("tblOnlineTuitionLines", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblOnlineTuitionLine In e.OldItems
                If Object.ReferenceEquals(item.tblPupil, Me) Then
                    item.tblPupil = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblOnlineTuitionLines", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Handler for pupil applications, with the same add-then-remove order as
    ''' FixuptblActivityRateRuleResults.
    ''' </summary>
    Private Sub FixuptblPupilApplications(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
        If Me.IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblPupilApplication In e.NewItems
                item.tblPupil = Me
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
                If Object.ReferenceEquals(item.tblPupil, Me) Then
                    item.tblPupil = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblPupilApplications", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Handler for pupil paths; removals are reported to the tracker only while this pupil is
    ''' tracked.
    ''' </summary>
    Private Sub FixuptblPupilPaths(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
        If Me.IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblPupilPath In e.NewItems
                item.tblPupil = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If

                    ChangeTracker.RecordAdditionToCollectionProperties("tblPupilPaths", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblPupilPath In e.OldItems
                If Object.ReferenceEquals(item.tblPupil, Me) Then
                    item.tblPupil = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblPupilPaths", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Handler for school links, reporting under the name tblPupilSchools.
    ''' </summary>
    Private Sub FixuptblPupilSchools(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
        If Me.IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblPupilSchool In e.NewItems
                item.tblPupil = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If

                    ChangeTracker.RecordAdditionToCollectionProperties("tblPupilSchools", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblPupilSchool In e.OldItems
                If Object.ReferenceEquals(item.tblPupil, Me) Then
                    item.tblPupil = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblPupilSchools", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Handler for tuition records; skipped entirely while IsDeserializing is set.
    ''' </summary>
    Private Sub FixuptblPupilTuitions(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
        If Me.IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblPupilTuition In e.NewItems
                item.tblPupil = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If

                    ChangeTracker.RecordAdditionToCollectionProperties("tblPupilTuitions", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblPupilTuition In e.OldItems
                If Object.ReferenceEquals(item.tblPupil, Me) Then
                    item.tblPupil = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblPupilTuitions", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Handler for tuition credits, reporting under the name tblPupilTuitionCredits.
    ''' </summary>
    Private Sub FixuptblPupilTuitionCredits(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
        If Me.IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblPupilTuitionCredit In e.NewItems
                item.tblPupil = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If

                    ChangeTracker.RecordAdditionToCollectionProperties("tblPupilTuitionCredits", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblPupilTuitionCredit In e.OldItems
                If Object.ReferenceEquals(item.tblPupil, Me) Then
                    item.tblPupil = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblPupilTuitionCredits", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Handler for pupil waiting-list entries, with the same ownership check on removal.
    ''' </summary>
    Private Sub FixuptblPupilWaitingLists(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
        If Me.IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblPupilWaitingList In e.NewItems
                item.tblPupil = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If

                    ChangeTracker.RecordAdditionToCollectionProperties("tblPupilWaitingLists", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblPupilWaitingList In e.OldItems
                If Object.ReferenceEquals(item.tblPupil, Me) Then
                    item.tblPupil = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblPupilWaitingLists", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Handler for resource applications; new items start tracking when this pupil is tracked.
    ''' </summary>
    Private Sub FixuptblResourceApplications(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
        If Me.IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblResourceApplication In e.NewItems
                item.tblPupil = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If

                    ChangeTracker.RecordAdditionToCollectionProperties("tblResourceApplications", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblResourceApplication In e.OldItems
                If Object.ReferenceEquals(item.tblPupil, Me) Then
                    item.tblPupil = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblResourceApplications", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Handler for resource hire loans, reporting under the name tblResourceHireLoans.
    ''' </summary>
    Private Sub FixuptblResourceHireLoans(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
        If Me.IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblResourceHireLoan In e.NewItems
                item.tblPupil = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If

                    ChangeTracker.RecordAdditionToCollectionProperties("tblResourceHireLoans", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblResourceHireLoan In e.OldItems
                If Object.ReferenceEquals(item.tblPupil, Me) Then
                    item.tblPupil = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblResourceHireLoans", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Handler for subscription applications, with the same add and remove rules.
    ''' </summary>
    Private Sub FixuptblSubscriptionApplications(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
        If Me.IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblSubscriptionApplication In e.NewItems
                item.tblPupil = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If

                    ChangeTracker.RecordAdditionToCollectionProperties("tblSubscriptionApplications", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblSubscriptionApplication In e.OldItems
                If Object.ReferenceEquals(item.tblPupil, Me) Then
                    item.tblPupil = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblSubscriptionApplications", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Handler for subscription memberships; a removed member already re-pointed elsewhere keeps
    ''' that link.
    ''' </summary>
    Private Sub FixuptblSubscriptionMembers(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
        If Me.IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblSubscriptionMember In e.NewItems
                item.tblPupil = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If

                    ChangeTracker.RecordAdditionToCollectionProperties("tblSubscriptionMembers", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblSubscriptionMember In e.OldItems
                If Object.ReferenceEquals(item.tblPupil, Me) Then
                    item.tblPupil = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblSubscriptionMembers", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Handler for invoice lines, reporting under the name tblDLInvoiceLines.
    ''' </summary>
    Private Sub FixuptblDLInvoiceLines(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
        If Me.IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblDLInvoiceLine In e.NewItems
                item.tblPupil = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If

                    ChangeTracker.RecordAdditionToCollectionProperties("tblDLInvoiceLines", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblDLInvoiceLine In e.OldItems
                If Object.ReferenceEquals(item.tblPupil, Me) Then
                    item.tblPupil = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblDLInvoiceLines", item)
                End If
            Next
        End If
    End Sub

#End Region

End Class
End Namespace
