' Holds the navigation properties, change notification and relationship fixup of the tblContact
' entity. Single-reference setters store the new object and then pass the old one to a Fixup
' method. That method keeps the other side of the relationship in step, records original values
' while tracking is on, and starts tracking the newly linked object. Collection properties are
' created on first read and send their CollectionChanged events to per-collection Fixup handlers.
' While deserializing, IsDeserializing makes the Fixup methods skip inverse links and original
' values; OnDeserializedMethod then turns tracking on. A move to Deleted on the ChangeTracker
' calls ClearNavigationProperties, which detaches every relationship.
Option Strict On
Option Explicit On

Imports System
Imports System.Collections.Generic
Imports System.Linq
Imports System.ComponentModel
Imports System.Runtime.Serialization

Namespace Models
Partial Public Class tblContact
    Implements IRecordCard
    Implements IObjectWithChangeTracker
    Implements INotifyPropertyChanged

#Region "Navigation Properties"

    ''' <summary>
    ''' The collection is created the first time it is read, and its CollectionChanged is hooked to
    ''' FixuptblPupilWaitingLists. Callers therefore never get Nothing, and every add or remove runs
    ''' fixup.
    ''' </summary>
    <DataMember()>
    Public Property tblPupilWaitingLists() As TrackableCollection(Of tblPupilWaitingList)
        Get
            If _tblPupilWaitingLists Is Nothing Then
                _tblPupilWaitingLists = New TrackableCollection(Of tblPupilWaitingList)()
                AddHandler _tblPupilWaitingLists.CollectionChanged, AddressOf FixuptblPupilWaitingLists
            End If
            Return _tblPupilWaitingLists
        End Get
        Set(ByVal value As TrackableCollection(Of tblPupilWaitingList))
            ' Comparison is by reference, so assigning the instance already held does nothing and
            ' raises no event.
            If Not Object.ReferenceEquals(_tblPupilWaitingLists, value) Then
                ' A whole collection can be swapped only while tracking is off, such as during
                ' deserialization before OnDeserializedMethod enables it. The swap itself runs no
                ' per-item fixup and records no original values.
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                ' The old collection is unhooked before the swap so its later changes no longer
                ' drive fixup on this contact.
                If _tblPupilWaitingLists IsNot Nothing Then
                    RemoveHandler _tblPupilWaitingLists.CollectionChanged, AddressOf FixuptblPupilWaitingLists
                End If
                _tblPupilWaitingLists = value
                If _tblPupilWaitingLists IsNot Nothing Then
                    AddHandler _tblPupilWaitingLists.CollectionChanged, AddressOf FixuptblPupilWaitingLists
                End If
                ' This raises PropertyChanged only and leaves ChangeTracker.State untouched,
                ' unlike OnPropertyChanged.
                OnNavigationPropertyChanged("tblPupilWaitingLists")
            End If
        End Set
    End Property

    ''' <summary>
    ''' A single reference with no lazy creation, so the getter can return Nothing.
    ''' </summary>
    <DataMember()>
    Public Property tblParent() As tblParent
        Get
            Return _tblParent
        End Get
        Set(ByVal value As tblParent)
            If Not (_tblParent Is value) Then
                ' The field is assigned before FixuptblParent runs. The fixup reads the new object
                ' through the property and the old one through previousValue, so the order of
                ' these two steps matters.
                Dim previousValue As tblParent = _tblParent
                _tblParent = value
                FixuptblParent(previousValue)
                OnNavigationPropertyChanged("tblParent")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same store-then-fixup pattern as tblParent, with FixuptblPupil handling the other side.
    ''' </summary>
    <DataMember()>
    Public Property tblPupil() As tblPupil
        Get
            Return _tblPupil
        End Get
        Set(ByVal value As tblPupil)
            If Not (_tblPupil Is value) Then
                Dim previousValue As tblPupil = _tblPupil
                _tblPupil = value
                FixuptblPupil(previousValue)
                OnNavigationPropertyChanged("tblPupil")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same pattern; the fixup for this reference is FixuptblDebtorByDebtor.
    ''' </summary>
    <DataMember()>
    Public Property tblDebtorByDebtor() As tblDebtor
        Get
            Return _tblDebtorByDebtor
        End Get
        Set(ByVal value As tblDebtor)
            If Not (_tblDebtorByDebtor Is value) Then
                Dim previousValue As tblDebtor = _tblDebtorByDebtor
                _tblDebtorByDebtor = value
                FixuptblDebtorByDebtor(previousValue)
                OnNavigationPropertyChanged("tblDebtorByDebtor")
            End If
        End Set
    End Property

    ''' <summary>
    ''' One of three tblDebtor collections on this contact. Each collection has its own backing
    ''' field and its own CollectionChanged handler, so fixup for each runs separately.
    ''' </summary>
    <DataMember()>
    Public Property tblDebtorByPrimaryContactID() As TrackableCollection(Of tblDebtor)
        Get
            If _tblDebtorByPrimaryContactID Is Nothing Then
                _tblDebtorByPrimaryContactID = New TrackableCollection(Of tblDebtor)()
                AddHandler _tblDebtorByPrimaryContactID.CollectionChanged, AddressOf FixuptblDebtorByPrimaryContactID
            End If
            Return _tblDebtorByPrimaryContactID
        End Get
        Set(ByVal value As TrackableCollection(Of tblDebtor))
            If Not Object.ReferenceEquals(_tblDebtorByPrimaryContactID, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If _tblDebtorByPrimaryContactID IsNot Nothing Then
                    RemoveHandler _tblDebtorByPrimaryContactID.CollectionChanged, AddressOf FixuptblDebtorByPrimaryContactID
                End If
                _tblDebtorByPrimaryContactID = value
                If _tblDebtorByPrimaryContactID IsNot Nothing Then
                    AddHandler _tblDebtorByPrimaryContactID.CollectionChanged, AddressOf FixuptblDebtorByPrimaryContactID
                End If
                OnNavigationPropertyChanged("tblDebtorByPrimaryContactID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same lazy creation and handler wiring as tblDebtorByPrimaryContactID, routed to
    ''' FixuptblDebtorBySecondaryContactID.
    ''' </summary>
    <DataMember()>
    Public Property tblDebtorBySecondaryContactID() As TrackableCollection(Of tblDebtor)
        Get
            If _tblDebtorBySecondaryContactID Is Nothing Then
                _tblDebtorBySecondaryContactID = New TrackableCollection(Of tblDebtor)()
                AddHandler _tblDebtorBySecondaryContactID.CollectionChanged, AddressOf FixuptblDebtorBySecondaryContactID
            End If
            Return _tblDebtorBySecondaryContactID
        End Get
        Set(ByVal value As TrackableCollection(Of tblDebtor))
            If Not Object.ReferenceEquals(_tblDebtorBySecondaryContactID, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If _tblDebtorBySecondaryContactID IsNot Nothing Then
                    RemoveHandler _tblDebtorBySecondaryContactID.CollectionChanged, AddressOf FixuptblDebtorBySecondaryContactID
                End If
                _tblDebtorBySecondaryContactID = value
                If _tblDebtorBySecondaryContactID IsNot Nothing Then
                    AddHandler _tblDebtorBySecondaryContactID.CollectionChanged, AddressOf FixuptblDebtorBySecondaryContactID
                End If
                OnNavigationPropertyChanged("tblDebtorBySecondaryContactID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same lazy creation and handler wiring, routed to FixuptblDebtorByThirdContactID.
    ''' </summary>
    <DataMember()>
    Public Property tblDebtorByThirdContactID() As TrackableCollection(Of tblDebtor)
        Get
            If _tblDebtorByThirdContactID Is Nothing Then
                _tblDebtorByThirdContactID = New TrackableCollection(Of tblDebtor)()
                AddHandler _tblDebtorByThirdContactID.CollectionChanged, AddressOf FixuptblDebtorByThirdContactID
            End If
            Return _tblDebtorByThirdContactID
        End Get
        Set(ByVal value As TrackableCollection(Of tblDebtor))
            If Not Object.ReferenceEquals(_tblDebtorByThirdContactID, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If _tblDebtorByThirdContactID IsNot Nothing Then
                    RemoveHandler _tblDebtorByThirdContactID.CollectionChanged, AddressOf FixuptblDebtorByThirdContactID
                End If
                _tblDebtorByThirdContactID = value
                If _tblDebtorByThirdContactID IsNot Nothing Then
                    AddHandler _tblDebtorByThirdContactID.CollectionChanged, AddressOf FixuptblDebtorByThirdContactID
                End If
                OnNavigationPropertyChanged("tblDebtorByThirdContactID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Lazily created collection whose changes go to FixuptblOnlineApplicationLines. The setter
    ''' follows the same tracking-off rule as the other collections.
    ''' </summary>
    <DataMember()>
    Public Property tblOnlineApplicationLines() As TrackableCollection(Of tblOnlineApplicationLine)
        Get
            If _tblOnlineApplicationLines Is Nothing Then
                _tblOnlineApplicationLines = New TrackableCollection(Of tblOnlineApplicationLine)()
                AddHandler _tblOnlineApplicationLines.CollectionChanged, AddressOf FixuptblOnlineApplicationLines
            End If
            Return _tblOnlineApplicationLines
        End Get
        Set(ByVal value As TrackableCollection(Of tblOnlineApplicationLine))
            If Not Object.ReferenceEquals(_tblOnlineApplicationLines, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If _tblOnlineApplicationLines IsNot Nothing Then
                    RemoveHandler _tblOnlineApplicationLines.CollectionChanged, AddressOf FixuptblOnlineApplicationLines
                End If
                _tblOnlineApplicationLines = value
                If _tblOnlineApplicationLines IsNot Nothing Then
                    AddHandler _tblOnlineApplicationLines.CollectionChanged, AddressOf FixuptblOnlineApplicationLines
                End If
                OnNavigationPropertyChanged("tblOnlineApplicationLines")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Lazily created collection whose changes go to FixuptblTeacherPayClaims.
    ''' </summary>
    <DataMember()>
    Public Property tblTeacherPayClaims() As TrackableCollection(Of tblTeacherPayClaim)
        Get
            If _tblTeacherPayClaims Is Nothing Then
                _tblTeacherPayClaims = New TrackableCollection(Of tblTeacherPayClaim)()
                AddHandler _tblTeacherPayClaims.CollectionChanged, AddressOf FixuptblTeacherPayClaims
            End If
            Return _tblTeacherPayClaims
        End Get
        Set(ByVal value As TrackableCollection(Of tblTeacherPayClaim))
            If Not Object.ReferenceEquals(_tblTeacherPayClaims, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If _tblTeacherPayClaims IsNot Nothing Then
                    RemoveHandler _tblTeacherPayClaims.CollectionChanged, AddressOf FixuptblTeacherPayClaims
                End If
                _tblTeacherPayClaims = value
                If _tblTeacherPayClaims IsNot Nothing Then
                    AddHandler _tblTeacherPayClaims.CollectionChanged, AddressOf FixuptblTeacherPayClaims
                End If
                OnNavigationPropertyChanged("tblTeacherPayClaims")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Single reference; FixuptblUser receives the previous user after the new one is stored.
    ''' </summary>
    <DataMember()>
    Public Property tblUser() As tblUser
        Get
            Return _tblUser
        End Get
        Set(ByVal value As tblUser)
            If Not (_tblUser Is value) Then
                Dim previousValue As tblUser = _tblUser
                _tblUser = value
                FixuptblUser(previousValue)
                OnNavigationPropertyChanged("tblUser")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Lazily created collection whose changes go to FixuptblPublishErrors.
    ''' </summary>
    <DataMember()>
    Public Property tblPublishErrors() As TrackableCollection(Of tblPublishError)
        Get
            If _tblPublishErrors Is Nothing Then
                _tblPublishErrors = New TrackableCollection(Of tblPublishError)()
                AddHandler _tblPublishErrors.CollectionChanged, AddressOf FixuptblPublishErrors
            End If
            Return _tblPublishErrors
        End Get
        Set(ByVal value As TrackableCollection(Of tblPublishError))
            If Not Object.ReferenceEquals(_tblPublishErrors, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If _tblPublishErrors IsNot Nothing Then
                    RemoveHandler _tblPublishErrors.CollectionChanged, AddressOf FixuptblPublishErrors
                End If
                _tblPublishErrors = value
                If _tblPublishErrors IsNot Nothing Then
                    AddHandler _tblPublishErrors.CollectionChanged, AddressOf FixuptblPublishErrors
                End If
                OnNavigationPropertyChanged("tblPublishErrors")
            End If
        End Set
    End Property

#End Region

#Region "ChangeTracking"

    Protected Overridable Sub OnPropertyChanged(ByVal propertyName As [String])
        ' A scalar change marks the entity Modified unless it is Added or Deleted. Example:
        ' Unchanged becomes Modified, while an Added contact stays Added, so it is still inserted
        ' rather than updated.
        If (Me.ChangeTracker.State <> ObjectState.Added AndAlso Me.ChangeTracker.State <> ObjectState.Deleted) Then
            Me.ChangeTracker.State = ObjectState.Modified
        End If
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Navigation changes are reported to listeners without altering State. Any state effects come
    ''' from the Fixup methods instead.
    ''' </summary>
    Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As [String])
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' The event is declared Private yet implements the interface, so listeners can only subscribe
    ''' through an INotifyPropertyChanged reference.
    ''' </summary>
    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' The tracker is created on first read and subscribed to HandleObjectStateChanging. The setter
    ''' moves that subscription to the new tracker, so a replaced tracker no longer triggers it.
    ''' </summary>
    <DataMember()>
    Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
        Get
            If _changeTracker Is Nothing Then
                _changeTracker = New ObjectChangeTracker()
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            Return _changeTracker
        End Get
        Set(ByVal value As ObjectChangeTracker)
            If _changeTracker IsNot Nothing Then
                RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            _changeTracker = value
            If _changeTracker IsNot Nothing Then
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
        End Set
    End Property

    Private Sub HandleObjectStateChanging(ByVal sender As Object, ByVal e As ObjectStateChangingEventArgs)
        ' Only a transition whose new state is Deleted detaches relationships; other state changes
        ' are ignored here.
        If e.NewState = ObjectState.Deleted Then
            ClearNavigationProperties()
        End If
    End Sub

#End Region

#Region "Fixup"

    ''' <summary>
    ''' The Fixup methods read this flag. It is true only between OnDeserializingMethod and
    ''' OnDeserializedMethod.
    ''' </summary>
    Protected Property IsDeserializing() As Boolean
        Get
            Return _isDeserializing
        End Get
        Private Set(ByVal value As Boolean)
            _isDeserializing = value
        End Set
    End Property

    <System.Runtime.Serialization.OnDeserializing()>
    Public Sub OnDeserializingMethod(ByVal context As StreamingContext)
        ' Raised before members are filled in. From here on, setters that run during
        ' deserialization skip inverse links and original-value recording.
        IsDeserializing = True

    End Sub

    <System.Runtime.Serialization.OnDeserialized()>
    Public Sub OnDeserializedMethod(ByVal context As StreamingContext)
        IsDeserializing = False

        ' Tracking is switched on only once the graph is complete. After this, collection setters
        ' throw and the Fixup methods start recording original values.
        ChangeTracker.ChangeTrackingEnabled = True
    End Sub

    ''' <summary>
    ''' Each reference set to Nothing goes through its setter and Fixup method, and each Clear goes
    ''' through the collection's CollectionChanged handler. Example: with tracking on and tblBank
    ''' holding an Unchanged bank, setting it to Nothing records that bank as the original value and
    ''' calls MarkAsDeleted on it.
    ''' </summary>
    Protected Overridable Sub ClearNavigationProperties()
        Me.tblActivityPlanByCustomerContactID.Clear()
        Me.tblActivityPlanByVenueContactID.Clear()
        Me.tblBank = Nothing
        Me.tblBusinessType = Nothing
        Me.tblCalendarExcludeDates.Clear()
        tblCentreByCentreID = Nothing
        Me.tblCentreByManager.Clear()
        Me.tblCommitteeMeetingAttendees.Clear()
        Me.tblCommitteeMembers.Clear()
        Me.tblJobRole = Nothing
        Me.tblContactActivityByContactID.Clear()
        Me.tblContactActivityByRecipient.Clear()
        Me.tblContactAssociationByParentContactID.Clear()
        Me.tblContactAssociationByChildContactID.Clear()
        Me.tblContactDocuments.Clear()
        Me.tblContactListMembers.Clear()
        Me.tblContactPublishProfiles.Clear()
        Me.tblCreditor = Nothing
        Me.tblDiaryEventActivities.Clear()
        Me.tblDiaryTeachers.Clear()
        Me.tblDiaryPupils.Clear()
        Me.tblDiaryUsers.Clear()
        Me.tblEmployee = Nothing
        Me.tblEventGroupBookings.Clear()
        Me.tblEventSchedules.Clear()
        Me.tblGovernor = Nothing
        Me.tblGroup = Nothing
        Me.tblNTC = Nothing
        Me.tblNTD = Nothing
        Me.tblOnlineTuitionLines.Clear()
        Me.tblOpportunityByContactID.Clear()
        Me.tblOpportunityByAccountID.Clear()
        Me.tblProspectus.Clear()
        Me.tblPupilApplications.Clear()
        Me.tblPupilProvisions.Clear()
        Me.tblRepairer = Nothing
        Me.tblResourceApplications.Clear()
        Me.tblResourceHireLoans.Clear()
        tblSchoolBySchoolID = Nothing
        Me.tblSchoolByPrimaryContactID.Clear()
        Me.tblSchoolBySecondaryContactID.Clear()
        Me.tblSchoolByThirdContactID.Clear()
        Me.tblSMSLogs.Clear()
        Me.tblTeacher = Nothing
        Me.tblVenueRooms.Clear()
        Me.tblPupilWaitingLists.Clear()
        Me.tblParent = Nothing
        Me.tblPupil = Nothing
        tblDebtorByDebtor = Nothing
        Me.tblDebtorByPrimaryContactID.Clear()
        Me.tblDebtorBySecondaryContactID.Clear()
        Me.tblDebtorByThirdContactID.Clear()
        Me.tblOnlineApplicationLines.Clear()
        Me.tblTeacherPayClaims.Clear()
        Me.tblUser = Nothing
        Me.tblPublishErrors.Clear()
    End Sub

    ' tblBank
    Private Sub FixuptblBank(ByVal previousValue As tblBank)
        ' The old bank's HandleCascadeDelete is unhooked from this contact's ObjectStateChanging,
        ' and the new bank's is hooked. This happens before the IsDeserializing check, so
        ' deserialized graphs also get the subscription.
        If previousValue IsNot Nothing Then
            RemoveHandler ChangeTracker.ObjectStateChanging, AddressOf previousValue.HandleCascadeDelete
        End If

        If Me.tblBank IsNot Nothing Then
            AddHandler ChangeTracker.ObjectStateChanging, AddressOf Me.tblBank.HandleCascadeDelete
        End If

        ' While deserializing, stop here. Both ends already come from the serialized data, so no
        ' inverse pointer is touched and nothing is recorded.
        If IsDeserializing Then
            Return
        End If

        ' The old bank's back-pointer is cleared only if it still refers to this contact. A bank
        ' already moved to another contact keeps its new owner.
        If previousValue IsNot Nothing AndAlso Object.ReferenceEquals(previousValue.tblContact, Me) Then
            previousValue.tblContact = Nothing
        End If

        ' This sets the inverse side. If the bank's own fixup assigns this property back to the
        ' same object, the reference check in the tblBank setter stops the round trip.
        If Me.tblBank IsNot Nothing Then
            Me.tblBank.tblContact = Me
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            ' If the recorded original equals the current value, the change has been undone, so
            ' the record is dropped. Example: A is original, set to B (A recorded), then set back
            ' to A, and the "tblBank" entry is removed.
            If ChangeTracker.OriginalValues.ContainsKey("tblBank") _
                    AndAlso Object.ReferenceEquals(ChangeTracker.OriginalValues("tblBank"), Me.tblBank) Then
                ChangeTracker.OriginalValues.Remove("tblBank")
            Else
                ' The first change away from the original records previousValue. The displaced
                ' bank is then marked deleted unless it is still Added, in which case it is left
                ' alone.
                ChangeTracker.RecordOriginalValue("tblBank", previousValue)
                If (previousValue IsNot Nothing) _
                        AndAlso (previousValue.ChangeTracker.State <> ObjectState.Added) Then
                    previousValue.MarkAsDeleted()
                End If
            End If

            ' A newly linked bank that is not yet tracking starts tracking, so its own later edits
            ' are captured.
            If Me.tblBank IsNot Nothing AndAlso Not Me.tblBank.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblBank.StartTracking()
            End If
        End If
    End Sub

    ' tblBusinessType
    Private Sub FixuptblBusinessType(ByVal previousValue As tblBusinessType, Optional ByVal skipKeys As Boolean = False)
        ' Many-to-one fixup. It has no cascade hook and no early wiring, so during deserialization
        ' it does nothing at all.
        If IsDeserializing Then
            Return
        End If

        ' Removing this contact from the old business type's tblContacts keeps both sides
        ' consistent. The Contains check makes this harmless when it is absent.
        If previousValue IsNot Nothing AndAlso previousValue.tblContacts.Contains(Me) Then
            previousValue.tblContacts.Remove(Me)
        End If

        If Me.tblBusinessType IsNot Nothing Then
            ' The Contains guard prevents duplicate entries, including when the collection's own
            ' fixup has already added this contact.
            If Not Me.tblBusinessType.tblContacts.Contains(Me) Then
                Me.tblBusinessType.tblContacts.Add(Me)
            End If

            ' The scalar key is copied from the related object, so the BusinessType value always
            ' follows the navigation while one is set.
            BusinessType = Me.tblBusinessType.BusinessType
        ElseIf Not skipKeys Then
            BusinessType = Nothing
        End If

        ' Unlike the one-to-one fixups, a displaced business type is never marked deleted; only
        ' the original reference is recorded.
        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblBusinessType") _
                    AndAlso Object.ReferenceEquals(ChangeTracker.OriginalValues("tblBusinessType"), Me.tblBusinessType) Then
                ChangeTracker.OriginalValues.Remove("tblBusinessType")
            Else
                ChangeTracker.RecordOriginalValue("tblBusinessType", previousValue)
            End If

            If Me.tblBusinessType IsNot Nothing AndAlso Not Me.tblBusinessType.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblBusinessType.StartTracking()
            End If
        End If
    End Sub

    ' tblCentreByCentreID
    Private Sub FixuptblCentreByCentreID(ByVal previousValue As tblCentre)
        ' Same cascade wiring as FixuptblBank, but on the tblCentreByCentreID reference. The
        ' inverse member on tblCentre is tblContactByCentreID.
        If previousValue IsNot Nothing Then
            RemoveHandler ChangeTracker.ObjectStateChanging, AddressOf previousValue.HandleCascadeDelete
        End If

        If tblCentreByCentreID IsNot Nothing Then
            AddHandler ChangeTracker.ObjectStateChanging, AddressOf tblCentreByCentreID.HandleCascadeDelete
        End If

        If IsDeserializing Then
            Return
        End If

        ' The old centre is detached only if its tblContactByCentreID still points here.
        If previousValue IsNot Nothing AndAlso Object.ReferenceEquals(previousValue.tblContactByCentreID, Me) Then
            previousValue.tblContactByCentreID = Nothing
        End If

        If tblCentreByCentreID IsNot Nothing Then
            tblCentreByCentreID.tblContactByCentreID = Me
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            ' Revert detection works as in FixuptblBank, keyed by "tblCentreByCentreID". A
            ' displaced centre that is not Added is marked deleted.
            If ChangeTracker.OriginalValues.ContainsKey("tblCentreByCentreID") _
                    AndAlso Object.ReferenceEquals(ChangeTracker.OriginalValues("tblCentreByCentreID"), tblCentreByCentreID) Then
                ChangeTracker.OriginalValues.Remove("tblCentreByCentreID")
            Else
                ChangeTracker.RecordOriginalValue("tblCentreByCentreID", previousValue)
                If previousValue IsNot Nothing AndAlso previousValue.ChangeTracker.State <> ObjectState.Added Then
                    previousValue.MarkAsDeleted()
                End If
            End If

            If tblCentreByCentreID IsNot Nothing AndAlso Not tblCentreByCentreID.ChangeTracker.ChangeTrackingEnabled Then
                tblCentreByCentreID.StartTracking()
            End If
        End If
    End Sub

    ' tblJobRole
    Private Sub FixuptblJobRole(ByVal previousValue As tblJobRole, Optional ByVal skipKeys As Boolean = False)
        ' Same many-to-one logic as FixuptblBusinessType, applied to tblJobRole and the JobRole
        ' key. skipKeys True keeps JobRole when the navigation becomes Nothing.
        If IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblContacts.Contains(Me) Then
            previousValue.tblContacts.Remove(Me)
        End If

        If Me.tblJobRole IsNot Nothing Then
            If Not Me.tblJobRole.tblContacts.Contains(Me) Then
                Me.tblJobRole.tblContacts.Add(Me)
            End If

            ' JobRole is overwritten with the related object's value each time a job role is
            ' linked.
            JobRole = Me.tblJobRole.JobRole
        ElseIf Not skipKeys Then
            JobRole = Nothing
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblJobRole") _
                    AndAlso Object.ReferenceEquals(ChangeTracker.OriginalValues("tblJobRole"), Me.tblJobRole) Then
                ChangeTracker.OriginalValues.Remove("tblJobRole")
            Else
                ChangeTracker.RecordOriginalValue("tblJobRole", previousValue)
            End If

            If Me.tblJobRole IsNot Nothing AndAlso Not Me.tblJobRole.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblJobRole.StartTracking()
            End If
        End If
    End Sub

    ' tblCreditor
    Private Sub FixuptblCreditor(ByVal previousValue As tblCreditor)
        ' One-to-one fixup identical in shape to FixuptblBank, using the tblContact member of
        ' tblCreditor as the inverse.
        If previousValue IsNot Nothing Then
            RemoveHandler ChangeTracker.ObjectStateChanging, AddressOf previousValue.HandleCascadeDelete
        End If

        If Me.tblCreditor IsNot Nothing Then
            AddHandler ChangeTracker.ObjectStateChanging, AddressOf Me.tblCreditor.HandleCascadeDelete
        End If

        If IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso Object.ReferenceEquals(previousValue.tblContact, Me) Then
            previousValue.tblContact = Nothing
        End If

        If Me.tblCreditor IsNot Nothing Then
            Me.tblCreditor.tblContact = Me
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            ' Example: replacing creditor C1 with C2 under tracking records C1 under "tblCreditor"
            ' and marks C1 deleted unless C1 is Added. Later replacing C2 with C3 finds C1 stored,
            ' which is not C3, so it calls RecordOriginalValue with C2 and marks C2 deleted.
            If ChangeTracker.OriginalValues.ContainsKey("tblCreditor") _
                    AndAlso Object.ReferenceEquals(ChangeTracker.OriginalValues("tblCreditor"), Me.tblCreditor) Then
                ChangeTracker.OriginalValues.Remove("tblCreditor")
            Else
                ChangeTracker.RecordOriginalValue("tblCreditor", previousValue)
                If (previousValue IsNot Nothing) _
                        AndAlso (previousValue.ChangeTracker.State <> ObjectState.Added) Then
                    previousValue.MarkAsDeleted()
                End If
            End If

            If Me.tblCreditor IsNot Nothing AndAlso Not Me.tblCreditor.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblCreditor.StartTracking()
            End If
        End If
    End Sub

    ' tblEmployee
    Private Sub FixuptblEmployee(ByVal previousValue As tblEmployee)
        ' Same one-to-one fixup for tblEmployee. Its HandleCascadeDelete is hooked to this
        ' contact's tracker even while deserializing.
        If previousValue IsNot Nothing Then
            RemoveHandler ChangeTracker.ObjectStateChanging, AddressOf previousValue.HandleCascadeDelete
        End If

        If Me.tblEmployee IsNot Nothing Then
            AddHandler ChangeTracker.ObjectStateChanging, AddressOf Me.tblEmployee.HandleCascadeDelete
        End If

        If IsDeserializing Then
            Return
        End If

        ' The previous employee is released only if its tblContact is still this contact.
        If previousValue IsNot Nothing AndAlso Object.ReferenceEquals(previousValue.tblContact, Me) Then
            previousValue.tblContact = Nothing
        End If

        If Me.tblEmployee IsNot Nothing Then
            Me.tblEmployee.tblContact = Me
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            ' Revert detection is keyed by "tblEmployee". Re-assigning the originally recorded
            ' employee removes the entry instead of recording again.
            If ChangeTracker.OriginalValues.ContainsKey("tblEmployee") _
                    AndAlso Object.ReferenceEquals(ChangeTracker.OriginalValues("tblEmployee"), Me.tblEmployee) Then
                ChangeTracker.OriginalValues.Remove("tblEmployee")
            Else
                ChangeTracker.RecordOriginalValue("tblEmployee", previousValue)
                If (previousValue IsNot Nothing) _
                        AndAlso (previousValue.ChangeTracker.State <> ObjectState.Added) Then
                    previousValue.MarkAsDeleted()
                End If
            End If

            If Me.tblEmployee IsNot Nothing AndAlso Not Me.tblEmployee.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblEmployee.StartTracking()
            End If
        End If
    End Sub

#End Region

End Class
End Namespace
