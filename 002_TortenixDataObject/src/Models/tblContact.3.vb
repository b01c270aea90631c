' Exposes a contact's related records as navigation properties of two kinds: single references
' (bank, business type, centre, job role, creditor) and lazily created TrackableCollection lists
' of dependent rows. Each collection getter builds an empty collection on first read and wires its
' CollectionChanged event to a matching Fixup handler, so later adds and removes are routed back
' through this contact. Collection setters swap the backing collection only while
' ChangeTracker.ChangeTrackingEnabled is false, and they move the handler from the old collection
' to the new one. Reference setters store the new value first and then pass the previous one to a
' Fixup method. Every setter that changes a value ends by calling OnNavigationPropertyChanged with
' the property's name.
Imports System.Runtime.Serialization
Imports System.ComponentModel

Namespace Models
    Partial Public Class tblContact
        Implements IRecordCard, IObjectWithChangeTracker, INotifyPropertyChanged

    #Region "Navigation Properties"

        ''' <summary>
        ''' Kept in its own backing field with its own handler, separate from
        ''' tblActivityPlanByVenueContactID. A plan added here therefore does not appear in that
        ''' list, even though both lists hold tblActivityPlan rows.
        ''' </summary>
        <DataMember()>
        Public Property tblActivityPlanByCustomerContactID As TrackableCollection(Of tblActivityPlan)
            Get
                ' Lazy creation means a reader never receives Nothing, even right after the setter
                ' stored Nothing. The next Get builds a fresh, empty collection. This path raises
                ' no OnNavigationPropertyChanged, and the change-tracking check that guards the
                ' setter does not block it.
                If _tblActivityPlanByCustomerContactID Is Nothing Then
                    _tblActivityPlanByCustomerContactID = New TrackableCollection(Of tblActivityPlan)()
                    ' Subscribing right after creation means each later add or remove on this
                    ' instance invokes FixuptblActivityPlanByCustomerContactID. An item added
                    ' before the handler is attached would not be seen by it.
                    AddHandler _tblActivityPlanByCustomerContactID.CollectionChanged, AddressOf FixuptblActivityPlanByCustomerContactID
                End If
                ' Returns the live backing collection, not a copy, so callers who add to it change
                ' this contact's list directly and trigger the handler.
                Return _tblActivityPlanByCustomerContactID
            End Get
            Set
                ' Assigning the same instance does nothing: no exception even with tracking on, no
                ' handler changes, and no notification. For example,
                ' x.tblActivityPlanByCustomerContactID = x.tblActivityPlanByCustomerContactID
                ' leaves everything as it was.
                If Not Object.ReferenceEquals(_tblActivityPlanByCustomerContactID, value) Then
                    ' Replacing the whole collection is refused while tracking is on. Callers must
                    ' then edit the existing collection item by item, so each change raises
                    ' CollectionChanged and reaches the Fixup handler.
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
    
                    ' Detach before replacing. The old collection may still be referenced
                    ' elsewhere, and without RemoveHandler its later changes would still call this
                    ' contact's fixup. RemoveHandler with the same AddressOf matches the delegate
                    ' added earlier because the target object and method are the same.
                    If _tblActivityPlanByCustomerContactID IsNot Nothing Then
                        RemoveHandler _tblActivityPlanByCustomerContactID.CollectionChanged, AddressOf FixuptblActivityPlanByCustomerContactID
                    End If
                    ' Nothing is an accepted value here. No handler is attached in that case, and
                    ' the getter recreates an empty collection on the next read.
                    _tblActivityPlanByCustomerContactID = value
                    ' Only a non-null collection gets the handler, so the subscription always
                    ' follows whatever the field currently holds.
                    If _tblActivityPlanByCustomerContactID IsNot Nothing Then
                        AddHandler _tblActivityPlanByCustomerContactID.CollectionChanged, AddressOf FixuptblActivityPlanByCustomerContactID
                    End If
                    ' Raised only after the field and handler are both in their final state, so a
                    ' listener that reads the property back sees the new, already-wired
                    ' collection.
                    OnNavigationPropertyChanged("tblActivityPlanByCustomerContactID")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Follows the same pattern as the customer-contact list but reports changes to
        ''' FixuptblActivityPlanByVenueContactID, a different handler from the one used by
        ''' tblActivityPlanByCustomerContactID.
        ''' </summary>
        <DataMember()>
        Public Property tblActivityPlanByVenueContactID As TrackableCollection(Of tblActivityPlan)
            Get
                If _tblActivityPlanByVenueContactID Is Nothing Then
                    _tblActivityPlanByVenueContactID = New TrackableCollection(Of tblActivityPlan)()
                    AddHandler _tblActivityPlanByVenueContactID.CollectionChanged, AddressOf FixuptblActivityPlanByVenueContactID
                End If
                Return _tblActivityPlanByVenueContactID
            End Get
            Set
                If Not Object.ReferenceEquals(_tblActivityPlanByVenueContactID, value) Then
                    ' Same guard as the other collection setters. With tracking enabled, swapping
                    ' this list throws before any handler or field is touched, so the object is
                    ' left unchanged.
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
    
                    ' The old handler must be removed before the field is overwritten, because the
                    ' field is the only reference this class keeps to the old collection.
                    If _tblActivityPlanByVenueContactID IsNot Nothing Then
                        RemoveHandler _tblActivityPlanByVenueContactID.CollectionChanged, AddressOf FixuptblActivityPlanByVenueContactID
                    End If
                    _tblActivityPlanByVenueContactID = value
                    If _tblActivityPlanByVenueContactID IsNot Nothing Then
                        AddHandler _tblActivityPlanByVenueContactID.CollectionChanged, AddressOf FixuptblActivityPlanByVenueContactID
                    End If
                    OnNavigationPropertyChanged("tblActivityPlanByVenueContactID")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Single-valued reference, so there is no lazy creation: it reads Nothing until assigned.
        ''' Unlike the collection setters, it may be replaced while change tracking is on.
        ''' </summary>
        <DataMember()>
        Public Property tblBank As tblBank
            Get
                Return _tblBank
            End Get
            Set
                ' Reference comparison decides whether anything happens. A different object with
                ' identical data still counts as a change and runs the fixup and notification.
                If Not Object.ReferenceEquals(_tblBank, value) Then
                    ' The previous value must be captured before the field is overwritten.
                    ' FixuptblBank runs after the assignment and receives the old reference as its
                    ' argument, while the field already holds the new one.
                    Dim previousValue = _tblBank
                    _tblBank = value
                    ' The fixup runs before the notification, so whatever it updates is done by
                    ' the time listeners hear of the change. Example: changing tblBank from A to B
                    ' sets _tblBank to B, calls FixuptblBank(A), then raises the notification for
                    ' "tblBank".
                    FixuptblBank(previousValue)
                    OnNavigationPropertyChanged("tblBank")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Same shape as tblBank, except that its fixup takes a second argument. tblJobRole uses
        ''' the same two-argument form.
        ''' </summary>
        <DataMember()>
        Public Property tblBusinessType As tblBusinessType
            Get
                Return _tblBusinessType
            End Get
            Set
                If Not Object.ReferenceEquals(_tblBusinessType, value) Then
                    Dim previousValue = _tblBusinessType
                    _tblBusinessType = value
                    ' The second argument is passed as False from this setter. The old value is
                    ' the first argument because _tblBusinessType already holds the new value.
                    FixuptblBusinessType(previousValue, False)
                    OnNavigationPropertyChanged("tblBusinessType")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Lazily created like the other lists. Reading the property on a fresh contact yields an
        ''' empty collection already wired to FixuptblCalendarExcludeDates, never Nothing.
        ''' </summary>
        <DataMember()>
        Public Property tblCalendarExcludeDates As TrackableCollection(Of tblCalendarExcludeDate)
            Get
                If _tblCalendarExcludeDates Is Nothing Then
                    _tblCalendarExcludeDates = New TrackableCollection(Of tblCalendarExcludeDate)()
                    AddHandler _tblCalendarExcludeDates.CollectionChanged, AddressOf FixuptblCalendarExcludeDates
                End If
                Return _tblCalendarExcludeDates
            End Get
            Set
                ' Only a genuinely different instance proceeds. Setting Nothing when the field is
                ' still unset (also Nothing) is treated as no change and raises nothing.
                If Not Object.ReferenceEquals(_tblCalendarExcludeDates, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
    
                    ' Unhooks the outgoing collection so it stops invoking
                    ' FixuptblCalendarExcludeDates once it no longer belongs to this contact.
                    If _tblCalendarExcludeDates IsNot Nothing Then
                        RemoveHandler _tblCalendarExcludeDates.CollectionChanged, AddressOf FixuptblCalendarExcludeDates
                    End If
                    _tblCalendarExcludeDates = value
                    If _tblCalendarExcludeDates IsNot Nothing Then
                        AddHandler _tblCalendarExcludeDates.CollectionChanged, AddressOf FixuptblCalendarExcludeDates
                    End If
                    ' The name passed must match the property name exactly. Listeners identify the
                    ' changed navigation by this string.
                    OnNavigationPropertyChanged("tblCalendarExcludeDates")
                End If
            End Set
        End Property

        ''' <summary>
        ''' A single centre reference, separate from the tblCentreByManager list below. The two use
        ''' different fields and fixups, so assigning this one does not change that list through
        ''' this setter.
        ''' </summary>
        <DataMember()>
        Public Property tblCentreByCentreID As tblCentre
            Get
                Return _tblCentreByCentreID
            End Get
            Set
                If Not Object.ReferenceEquals(_tblCentreByCentreID, value) Then
                    Dim previousValue = _tblCentreByCentreID
                    _tblCentreByCentreID = value
                    ' Receives the centre that was set before. The new centre is already in
                    ' _tblCentreByCentreID when the fixup runs.
                    FixuptblCentreByCentreID(previousValue)
                    OnNavigationPropertyChanged("tblCentreByCentreID")
                End If
            End Set
        End Property

        ''' <summary>
        ''' A collection of centres, kept apart from the single tblCentreByCentreID reference. Its
        ''' changes go to FixuptblCentreByManager rather than to the reference's fixup.
        ''' </summary>
        <DataMember()>
        Public Property tblCentreByManager As TrackableCollection(Of tblCentre)
            Get
                If _tblCentreByManager Is Nothing Then
                    _tblCentreByManager = New TrackableCollection(Of tblCentre)()
                    AddHandler _tblCentreByManager.CollectionChanged, AddressOf FixuptblCentreByManager
                End If
                Return _tblCentreByManager
            End Get
            Set
                ' Same replace rules as the other lists: a different instance is required,
                ' tracking must be off, and the old handler is detached before the new one is
                ' attached.
                If Not Object.ReferenceEquals(_tblCentreByManager, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
    
                    If _tblCentreByManager IsNot Nothing Then
                        RemoveHandler _tblCentreByManager.CollectionChanged, AddressOf FixuptblCentreByManager
                    End If
                    _tblCentreByManager = value
                    If _tblCentreByManager IsNot Nothing Then
                        AddHandler _tblCentreByManager.CollectionChanged, AddressOf FixuptblCentreByManager
                    End If
                    OnNavigationPropertyChanged("tblCentreByManager")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Lazily created attendee list whose add and remove events go to
        ''' FixuptblCommitteeMeetingAttendees once the getter or setter has subscribed it.
        ''' </summary>
        <DataMember()>
        Public Property tblCommitteeMeetingAttendees As TrackableCollection(Of tblCommitteeMeetingAttendee)
            Get
                If _tblCommitteeMeetingAttendees Is Nothing Then
                    _tblCommitteeMeetingAttendees = New TrackableCollection(Of tblCommitteeMeetingAttendee)()
                    AddHandler _tblCommitteeMeetingAttendees.CollectionChanged, AddressOf FixuptblCommitteeMeetingAttendees
                End If
                Return _tblCommitteeMeetingAttendees
            End Get
            Set
                If Not Object.ReferenceEquals(_tblCommitteeMeetingAttendees, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
    
                    If _tblCommitteeMeetingAttendees IsNot Nothing Then
                        RemoveHandler _tblCommitteeMeetingAttendees.CollectionChanged, AddressOf FixuptblCommitteeMeetingAttendees
                    End If
                    ' After this assignment, an earlier reference to the old collection is no
                    ' longer connected to this contact. Edits made through it will not reach the
                    ' fixup.
                    _tblCommitteeMeetingAttendees = value
                    If _tblCommitteeMeetingAttendees IsNot Nothing Then
                        AddHandler _tblCommitteeMeetingAttendees.CollectionChanged, AddressOf FixuptblCommitteeMeetingAttendees
                    End If
                    OnNavigationPropertyChanged("tblCommitteeMeetingAttendees")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Committee membership list, separate from the attendee list above, with its own field and
        ''' handler, so each list is fixed up independently.
        ''' </summary>
        <DataMember()>
        Public Property tblCommitteeMembers As TrackableCollection(Of tblCommitteeMember)
            Get
                If _tblCommitteeMembers Is Nothing Then
                    _tblCommitteeMembers = New TrackableCollection(Of tblCommitteeMember)()
                    AddHandler _tblCommitteeMembers.CollectionChanged, AddressOf FixuptblCommitteeMembers
                End If
                Return _tblCommitteeMembers
            End Get
            Set
                ' A repeated assignment of the current collection skips the tracking check too.
                ' Only a real swap can throw.
                If Not Object.ReferenceEquals(_tblCommitteeMembers, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
    
                    If _tblCommitteeMembers IsNot Nothing Then
                        RemoveHandler _tblCommitteeMembers.CollectionChanged, AddressOf FixuptblCommitteeMembers
                    End If
                    _tblCommitteeMembers = value
                    If _tblCommitteeMembers IsNot Nothing Then
                        AddHandler _tblCommitteeMembers.CollectionChanged, AddressOf FixuptblCommitteeMembers
                    End If
                    OnNavigationPropertyChanged("tblCommitteeMembers")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Single job-role reference using the two-argument fixup, like tblBusinessType. False is
        ''' passed as the second argument here.
        ''' </summary>
        <DataMember()>
        Public Property tblJobRole As tblJobRole
            Get
                Return _tblJobRole
            End Get
            Set
                If Not Object.ReferenceEquals(_tblJobRole, value) Then
                    Dim previousValue = _tblJobRole
                    ' Assigning before calling the fixup matters. The fixup sees the new role in
                    ' the field and the old role as its argument; reversing the order would give
                    ' it the old role in both places.
                    _tblJobRole = value
                    FixuptblJobRole(previousValue, False)
                    OnNavigationPropertyChanged("tblJobRole")
                End If
            End Set
        End Property

        ''' <summary>
        ''' One of two tblContactActivity lists on this contact. This one routes changes to
        ''' FixuptblContactActivityByContactID, and tblContactActivityByRecipient uses its own
        ''' handler.
        ''' </summary>
        <DataMember()>
        Public Property tblContactActivityByContactID As TrackableCollection(Of tblContactActivity)
            Get
                If _tblContactActivityByContactID Is Nothing Then
                    _tblContactActivityByContactID = New TrackableCollection(Of tblContactActivity)()
                    AddHandler _tblContactActivityByContactID.CollectionChanged, AddressOf FixuptblContactActivityByContactID
                End If
                Return _tblContactActivityByContactID
            End Get
            Set
                If Not Object.ReferenceEquals(_tblContactActivityByContactID, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
    
                    If _tblContactActivityByContactID IsNot Nothing Then
                        RemoveHandler _tblContactActivityByContactID.CollectionChanged, AddressOf FixuptblContactActivityByContactID
                    End If
                    _tblContactActivityByContactID = value
                    If _tblContactActivityByContactID IsNot Nothing Then
                        AddHandler _tblContactActivityByContactID.CollectionChanged, AddressOf FixuptblContactActivityByContactID
                    End If
                    OnNavigationPropertyChanged("tblContactActivityByContactID")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Second list of the same row type, with a separate field and handler. An activity placed
        ''' here is not added to tblContactActivityByContactID by this code.
        ''' </summary>
        <DataMember()>
        Public Property tblContactActivityByRecipient As TrackableCollection(Of tblContactActivity)
            Get
                If _tblContactActivityByRecipient Is Nothing Then
                    _tblContactActivityByRecipient = New TrackableCollection(Of tblContactActivity)()
                    AddHandler _tblContactActivityByRecipient.CollectionChanged, AddressOf FixuptblContactActivityByRecipient
                End If
                Return _tblContactActivityByRecipient
            End Get
            Set
                If Not Object.ReferenceEquals(_tblContactActivityByRecipient, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
    
                    If _tblContactActivityByRecipient IsNot Nothing Then
                        RemoveHandler _tblContactActivityByRecipient.CollectionChanged, AddressOf FixuptblContactActivityByRecipient
                    End If
                    ' Nothing may be stored. The handler is then skipped, and the following Get
                    ' replaces it with a new empty collection without raising a notification.
                    _tblContactActivityByRecipient = value
                    If _tblContactActivityByRecipient IsNot Nothing Then
                        AddHandler _tblContactActivityByRecipient.CollectionChanged, AddressOf FixuptblContactActivityByRecipient
                    End If
                    OnNavigationPropertyChanged("tblContactActivityByRecipient")
                End If
            End Set
        End Property

        ''' <summary>
        ''' One of a pair of tblContactAssociation lists. Parent-side and child-side changes reach
        ''' different fixups, FixuptblContactAssociationByParentContactID and
        ''' FixuptblContactAssociationByChildContactID.
        ''' </summary>
        <DataMember()>
        Public Property tblContactAssociationByParentContactID As TrackableCollection(Of tblContactAssociation)
            Get
                If _tblContactAssociationByParentContactID Is Nothing Then
                    _tblContactAssociationByParentContactID = New TrackableCollection(Of tblContactAssociation)()
                    AddHandler _tblContactAssociationByParentContactID.CollectionChanged, AddressOf FixuptblContactAssociationByParentContactID
                End If
                Return _tblContactAssociationByParentContactID
            End Get
            Set
                If Not Object.ReferenceEquals(_tblContactAssociationByParentContactID, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
    
                    If _tblContactAssociationByParentContactID IsNot Nothing Then
                        RemoveHandler _tblContactAssociationByParentContactID.CollectionChanged, AddressOf FixuptblContactAssociationByParentContactID
                    End If
                    _tblContactAssociationByParentContactID = value
                    If _tblContactAssociationByParentContactID IsNot Nothing Then
                        AddHandler _tblContactAssociationByParentContactID.CollectionChanged, AddressOf FixuptblContactAssociationByParentContactID
                    End If
                    OnNavigationPropertyChanged("tblContactAssociationByParentContactID")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Child-side association list. Same lazy creation and guarded replacement as the
        ''' parent-side list, but with its own handler.
        ''' </summary>
        <DataMember()>
        Public Property tblContactAssociationByChildContactID As TrackableCollection(Of tblContactAssociation)
            Get
                If _tblContactAssociationByChildContactID Is Nothing Then
                    _tblContactAssociationByChildContactID = New TrackableCollection(Of tblContactAssociation)()
                    AddHandler _tblContactAssociationByChildContactID.CollectionChanged, AddressOf FixuptblContactAssociationByChildContactID
                End If
                Return _tblContactAssociationByChildContactID
            End Get
            Set
                If Not Object.ReferenceEquals(_tblContactAssociationByChildContactID, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
    
                    If _tblContactAssociationByChildContactID IsNot Nothing Then
                        RemoveHandler _tblContactAssociationByChildContactID.CollectionChanged, AddressOf FixuptblContactAssociationByChildContactID
                    End If
                    _tblContactAssociationByChildContactID = value
                    If _tblContactAssociationByChildContactID IsNot Nothing Then
                        AddHandler _tblContactAssociationByChildContactID.CollectionChanged, AddressOf FixuptblContactAssociationByChildContactID
                    End If
                    OnNavigationPropertyChanged("tblContactAssociationByChildContactID")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Document list for the contact. Reading it never returns Nothing, and edits to the
        ''' returned instance are routed through FixuptblContactDocuments.
        ''' </summary>
        <DataMember()>
        Public Property tblContactDocuments As TrackableCollection(Of tblContactDocument)
            Get
                If _tblContactDocuments Is Nothing Then
                    _tblContactDocuments = New TrackableCollection(Of tblContactDocument)()
                    AddHandler _tblContactDocuments.CollectionChanged, AddressOf FixuptblContactDocuments
                End If
                Return _tblContactDocuments
            End Get
            Set
                If Not Object.ReferenceEquals(_tblContactDocuments, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
    
                    If _tblContactDocuments IsNot Nothing Then
                        RemoveHandler _tblContactDocuments.CollectionChanged, AddressOf FixuptblContactDocuments
                    End If
                    _tblContactDocuments = value
                    If _tblContactDocuments IsNot Nothing Then
                        AddHandler _tblContactDocuments.CollectionChanged, AddressOf FixuptblContactDocuments
                    End If
                    OnNavigationPropertyChanged("tblContactDocuments")
                End If
            End Set
        End Property

        ''' <summary>
        ''' List membership rows. Replacing the collection while tracking is enabled throws
        ''' InvalidOperationException, so with tracking on, callers must add and remove members one
        ''' by one.
        ''' </summary>
        <DataMember()>
        Public Property tblContactListMembers As TrackableCollection(Of tblContactListMember)
            Get
                If _tblContactListMembers Is Nothing Then
                    _tblContactListMembers = New TrackableCollection(Of tblContactListMember)()
                    AddHandler _tblContactListMembers.CollectionChanged, AddressOf FixuptblContactListMembers
                End If
                Return _tblContactListMembers
            End Get
            Set
                If Not Object.ReferenceEquals(_tblContactListMembers, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
    
                    If _tblContactListMembers IsNot Nothing Then
                        RemoveHandler _tblContactListMembers.CollectionChanged, AddressOf FixuptblContactListMembers
                    End If
                    _tblContactListMembers = value
                    If _tblContactListMembers IsNot Nothing Then
                        AddHandler _tblContactListMembers.CollectionChanged, AddressOf FixuptblContactListMembers
                    End If
                    OnNavigationPropertyChanged("tblContactListMembers")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Publish-profile list, following the same lazy-create and handler-swap pattern as the
        ''' other collections in this region.
        ''' </summary>
        <DataMember()>
        Public Property tblContactPublishProfiles As TrackableCollection(Of tblContactPublishProfile)
            Get
                If _tblContactPublishProfiles Is Nothing Then
                    _tblContactPublishProfiles = New TrackableCollection(Of tblContactPublishProfile)()
                    AddHandler _tblContactPublishProfiles.CollectionChanged, AddressOf FixuptblContactPublishProfiles
                End If
                Return _tblContactPublishProfiles
            End Get
            Set
                If Not Object.ReferenceEquals(_tblContactPublishProfiles, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
    
                    If _tblContactPublishProfiles IsNot Nothing Then
                        RemoveHandler _tblContactPublishProfiles.CollectionChanged, AddressOf FixuptblContactPublishProfiles
                    End If
                    _tblContactPublishProfiles = value
                    If _tblContactPublishProfiles IsNot Nothing Then
                        AddHandler _tblContactPublishProfiles.CollectionChanged, AddressOf FixuptblContactPublishProfiles
                    End If
                    OnNavigationPropertyChanged("tblContactPublishProfiles")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Single creditor reference with a one-argument fixup, like tblBank and
        ''' tblCentreByCentreID. It reads Nothing until assigned, and only a different instance
        ''' triggers the fixup and notification.
        ''' </summary>
        <DataMember()>
        Public Property tblCreditor As tblCreditor
            Get
                Return _tblCreditor
            End Get
            Set
                If Not Object.ReferenceEquals(_tblCreditor, value) Then
                    Dim previousValue = _tblCreditor
                    _tblCreditor = value
                    ' Runs with _tblCreditor already updated. The argument is the only remaining
                    ' handle on the creditor that was replaced.
                    FixuptblCreditor(previousValue)
                    OnNavigationPropertyChanged("tblCreditor")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Diary event activity list, lazily created and wired to FixuptblDiaryEventActivities on
        ''' first read or on assignment.
        ''' </summary>
        <DataMember()>
        Public Property tblDiaryEventActivities As TrackableCollection(Of tblDiaryEventActivity)
            Get
                If _tblDiaryEventActivities Is Nothing Then
                    _tblDiaryEventActivities = New TrackableCollection(Of tblDiaryEventActivity)()
                    AddHandler _tblDiaryEventActivities.CollectionChanged, AddressOf FixuptblDiaryEventActivities
                End If
                Return _tblDiaryEventActivities
            End Get
            Set
                If Not Object.ReferenceEquals(_tblDiaryEventActivities, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
    
                    If _tblDiaryEventActivities IsNot Nothing Then
                        RemoveHandler _tblDiaryEventActivities.CollectionChanged, AddressOf FixuptblDiaryEventActivities
                    End If
                    _tblDiaryEventActivities = value
                    If _tblDiaryEventActivities IsNot Nothing Then
                        AddHandler _tblDiaryEventActivities.CollectionChanged, AddressOf FixuptblDiaryEventActivities
                    End If
                    OnNavigationPropertyChanged("tblDiaryEventActivities")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Teacher list with its own field and handler. Swapping it follows the same order: guard,
        ''' unhook the old collection, store the new one, hook it, then notify.
        ''' </summary>
        <DataMember()>
        Public Property tblDiaryTeachers As TrackableCollection(Of tblDiaryTeacher)
            Get
                If _tblDiaryTeachers Is Nothing Then
                    _tblDiaryTeachers = New TrackableCollection(Of tblDiaryTeacher)()
                    AddHandler _tblDiaryTeachers.CollectionChanged, AddressOf FixuptblDiaryTeachers
                End If
                Return _tblDiaryTeachers
            End Get
            Set
                If Not Object.ReferenceEquals(_tblDiaryTeachers, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
    
                    If _tblDiaryTeachers IsNot Nothing Then
                        RemoveHandler _tblDiaryTeachers.CollectionChanged, AddressOf FixuptblDiaryTeachers
                    End If
                    _tblDiaryTeachers = value
                    If _tblDiaryTeachers IsNot Nothing Then
                        AddHandler _tblDiaryTeachers.CollectionChanged, AddressOf FixuptblDiaryTeachers
                    End If
                    OnNavigationPropertyChanged("tblDiaryTeachers")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Pupil list, last of the collections, built and guarded exactly like the others so all
        ''' lists on the contact behave the same on read, replace and clear.
        ''' </summary>
        <DataMember()>
        Public Property tblDiaryPupils As TrackableCollection(Of tblDiaryPupil)
            Get
                If _tblDiaryPupils Is Nothing Then
                    _tblDiaryPupils = New TrackableCollection(Of tblDiaryPupil)()
                    AddHandler _tblDiaryPupils.CollectionChanged, AddressOf FixuptblDiaryPupils
                End If
                Return _tblDiaryPupils
            End Get
            Set
                If Not Object.ReferenceEquals(_tblDiaryPupils, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
    
                    If _tblDiaryPupils IsNot Nothing Then
                        RemoveHandler _tblDiaryPupils.CollectionChanged, AddressOf FixuptblDiaryPupils
                    End If
                    _tblDiaryPupils = value
                    If _tblDiaryPupils IsNot Nothing Then
                        AddHandler _tblDiaryPupils.CollectionChanged, AddressOf FixuptblDiaryPupils
                    End If
                    ' Fires only for a real replacement. A first-time lazy creation in the getter
                    ' does not reach this line.
                    OnNavigationPropertyChanged("tblDiaryPupils")
                End If
            End Set
        End Property

    #End Region
    End Class
End Namespace
