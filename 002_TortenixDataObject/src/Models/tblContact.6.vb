' Keeps both ends of tblContact's links to related objects in step and feeds each relationship
' change into the contact's ChangeTracker. The reference fixups take the related object that a
' single-valued property held before, and read the current one from the property itself. Each one
' moves the cascade-delete subscription from the old object to the new one, points the new
' object's back-reference at this contact and clears the old one's, then records or drops the
' original value. The collection fixups react to NotifyCollectionChanged events from the contact's
' child collections: they set or clear each item's reference to this contact and record it as an
' addition or removal. The OriginalValues and collection records in ChangeTracker are the shared
' state, and every method skips the relationship work while IsDeserializing is true.
Imports System.Collections.Generic
Imports System.Collections.Specialized

Namespace Models
Partial Public Class tblContact
    Implements IRecordCard, IObjectWithChangeTracker, ComponentModel.INotifyPropertyChanged

#Region "Association Fixup"

    ''' <summary>
    ''' Runs once tblGovernor already holds its new value: previousValue is the object it replaced,
    ''' and Me.tblGovernor is compared against it. If it ran before the assignment, old and new
    ''' would be the same object, and the bookkeeping below would record and delete the wrong side.
    ''' </summary>
    Private Sub FixuptblGovernor(ByVal previousValue As tblGovernor)
        ' The old governor stops listening to this contact's ObjectStateChanging, so a later state
        ' change of the contact no longer reaches an object it is no longer linked to.
        If previousValue IsNot Nothing Then
            RemoveHandler ChangeTracker.ObjectStateChanging, AddressOf previousValue.HandleCascadeDelete
        End If

        ' The new governor subscribes its HandleCascadeDelete, so any state change of this
        ' contact, such as a delete, now calls that object's handler.
        If Me.tblGovernor IsNot Nothing Then
            AddHandler ChangeTracker.ObjectStateChanging, AddressOf Me.tblGovernor.HandleCascadeDelete
        End If

        ' The handler rewiring above happens even while deserializing, so links restored from a
        ' stream still cascade. The back-reference and tracking steps are skipped there, because a
        ' stream restores both sides and the original values itself.
        If IsDeserializing Then
            Return
        End If

        ' The old governor's back-reference is cleared only if it still names this contact, so one
        ' that has meanwhile been linked to another contact keeps that link.
        If previousValue IsNot Nothing AndAlso previousValue.tblContact Is Me Then
            previousValue.tblContact = Nothing
        End If

        ' Sets the other side of the one-to-one link, so navigation from the governor returns this
        ' contact without a second assignment by the caller.
        If Me.tblGovernor IsNot Nothing Then
            Me.tblGovernor.tblContact = Me
        End If

        ' With tracking off, the relationship is changed but nothing is remembered, so the change
        ' is not seen as a modification later.
        If ChangeTracker.ChangeTrackingEnabled Then
            ' Detects a return to the original link. If the contact started with governor A and
            ' was switched to B, A is handed to RecordOriginalValue. Switching back to A finds the
            ' stored entry equal to the current value, and the entry is removed, so the link no
            ' longer counts as changed.
            If ChangeTracker.OriginalValues.ContainsKey("tblGovernor") AndAlso ChangeTracker.OriginalValues("tblGovernor") Is Me.tblGovernor Then
                ChangeTracker.OriginalValues.Remove("tblGovernor")
            Else
                ' Passes the replaced object, which may be Nothing when the contact had no
                ' governor, as the original value under the property's name.
                ChangeTracker.RecordOriginalValue("tblGovernor", previousValue)
                ' A replaced governor that is not in the Added state is marked deleted, because it
                ' cannot exist without its contact. One still in the Added state is left as it is.
                If previousValue IsNot Nothing AndAlso Not (previousValue.ChangeTracker.State = ObjectState.Added) Then
                    previousValue.MarkAsDeleted()
                End If
            End If
            ' Starts tracking on a newly attached governor that was not tracked, so its own later
            ' edits are recorded alongside this contact's.
            If Me.tblGovernor IsNot Nothing AndAlso Not Me.tblGovernor.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblGovernor.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same steps as the governor fixup, for tblGroup and its tblContact back-reference, with
    ''' "tblGroup" as the original-value key.
    ''' </summary>
    Private Sub FixuptblGroup(ByVal previousValue As tblGroup)
        If previousValue IsNot Nothing Then
            RemoveHandler ChangeTracker.ObjectStateChanging, AddressOf previousValue.HandleCascadeDelete
        End If

        If Me.tblGroup IsNot Nothing Then
            AddHandler ChangeTracker.ObjectStateChanging, AddressOf Me.tblGroup.HandleCascadeDelete
        End If

        If IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblContact Is Me Then
            previousValue.tblContact = Nothing
        End If

        If Me.tblGroup IsNot Nothing Then
            Me.tblGroup.tblContact = Me
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblGroup") AndAlso ChangeTracker.OriginalValues("tblGroup") Is Me.tblGroup Then
                ChangeTracker.OriginalValues.Remove("tblGroup")
            Else
                ChangeTracker.RecordOriginalValue("tblGroup", previousValue)
                If previousValue IsNot Nothing AndAlso Not (previousValue.ChangeTracker.State = ObjectState.Added) Then
                    previousValue.MarkAsDeleted()
                End If
            End If
            If Me.tblGroup IsNot Nothing AndAlso Not Me.tblGroup.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblGroup.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same steps as the governor fixup, applied to tblNTC and keyed "tblNTC" in OriginalValues.
    ''' </summary>
    Private Sub FixuptblNTC(ByVal previousValue As tblNTC)
        If previousValue IsNot Nothing Then
            RemoveHandler ChangeTracker.ObjectStateChanging, AddressOf previousValue.HandleCascadeDelete
        End If

        If Me.tblNTC IsNot Nothing Then
            AddHandler ChangeTracker.ObjectStateChanging, AddressOf Me.tblNTC.HandleCascadeDelete
        End If

        If IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblContact Is Me Then
            previousValue.tblContact = Nothing
        End If

        If Me.tblNTC IsNot Nothing Then
            Me.tblNTC.tblContact = Me
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblNTC") AndAlso ChangeTracker.OriginalValues("tblNTC") Is Me.tblNTC Then
                ChangeTracker.OriginalValues.Remove("tblNTC")
            Else
                ChangeTracker.RecordOriginalValue("tblNTC", previousValue)
                If previousValue IsNot Nothing AndAlso Not (previousValue.ChangeTracker.State = ObjectState.Added) Then
                    previousValue.MarkAsDeleted()
                End If
            End If
            If Me.tblNTC IsNot Nothing AndAlso Not Me.tblNTC.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblNTC.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same steps as the governor fixup, applied to tblNTD and keyed "tblNTD" in OriginalValues.
    ''' </summary>
    Private Sub FixuptblNTD(ByVal previousValue As tblNTD)
        If previousValue IsNot Nothing Then
            RemoveHandler ChangeTracker.ObjectStateChanging, AddressOf previousValue.HandleCascadeDelete
        End If

        If Me.tblNTD IsNot Nothing Then
            AddHandler ChangeTracker.ObjectStateChanging, AddressOf Me.tblNTD.HandleCascadeDelete
        End If

        If IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblContact Is Me Then
            previousValue.tblContact = Nothing
        End If

        If Me.tblNTD IsNot Nothing Then
            Me.tblNTD.tblContact = Me
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblNTD") AndAlso ChangeTracker.OriginalValues("tblNTD") Is Me.tblNTD Then
                ChangeTracker.OriginalValues.Remove("tblNTD")
            Else
                ChangeTracker.RecordOriginalValue("tblNTD", previousValue)
                If previousValue IsNot Nothing AndAlso Not (previousValue.ChangeTracker.State = ObjectState.Added) Then
                    previousValue.MarkAsDeleted()
                End If
            End If
            If Me.tblNTD IsNot Nothing AndAlso Not Me.tblNTD.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblNTD.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same steps as the governor fixup, applied to tblRepairer, whose back-reference is also named
    ''' tblContact.
    ''' </summary>
    Private Sub FixuptblRepairer(ByVal previousValue As tblRepairer)
        If previousValue IsNot Nothing Then
            RemoveHandler ChangeTracker.ObjectStateChanging, AddressOf previousValue.HandleCascadeDelete
        End If

        If Me.tblRepairer IsNot Nothing Then
            AddHandler ChangeTracker.ObjectStateChanging, AddressOf Me.tblRepairer.HandleCascadeDelete
        End If

        If IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblContact Is Me Then
            previousValue.tblContact = Nothing
        End If

        If Me.tblRepairer IsNot Nothing Then
            Me.tblRepairer.tblContact = Me
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblRepairer") AndAlso ChangeTracker.OriginalValues("tblRepairer") Is Me.tblRepairer Then
                ChangeTracker.OriginalValues.Remove("tblRepairer")
            Else
                ChangeTracker.RecordOriginalValue("tblRepairer", previousValue)
                If previousValue IsNot Nothing AndAlso Not (previousValue.ChangeTracker.State = ObjectState.Added) Then
                    previousValue.MarkAsDeleted()
                End If
            End If
            If Me.tblRepairer IsNot Nothing AndAlso Not Me.tblRepairer.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblRepairer.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same steps as the governor fixup, but the school points back through tblContactBySchoolID,
    ''' not tblContact. The back-reference and the "tblSchoolBySchoolID" key have to be changed
    ''' together with this property.
    ''' </summary>
    Private Sub FixuptblSchoolBySchoolID(ByVal previousValue As tblSchool)
        If previousValue IsNot Nothing Then
            RemoveHandler ChangeTracker.ObjectStateChanging, AddressOf previousValue.HandleCascadeDelete
        End If

        If tblSchoolBySchoolID IsNot Nothing Then
            AddHandler ChangeTracker.ObjectStateChanging, AddressOf tblSchoolBySchoolID.HandleCascadeDelete
        End If

        If IsDeserializing Then
            Return
        End If

        ' Compares and clears tblContactBySchoolID, the matching end of this link, so other
        ' contact references the school may hold are not touched.
        If previousValue IsNot Nothing AndAlso previousValue.tblContactBySchoolID Is Me Then
            previousValue.tblContactBySchoolID = Nothing
        End If

        If tblSchoolBySchoolID IsNot Nothing Then
            tblSchoolBySchoolID.tblContactBySchoolID = Me
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblSchoolBySchoolID") AndAlso ChangeTracker.OriginalValues("tblSchoolBySchoolID") Is tblSchoolBySchoolID Then
                ChangeTracker.OriginalValues.Remove("tblSchoolBySchoolID")
            Else
                ChangeTracker.RecordOriginalValue("tblSchoolBySchoolID", previousValue)
                If previousValue IsNot Nothing AndAlso Not (previousValue.ChangeTracker.State = ObjectState.Added) Then
                    previousValue.MarkAsDeleted()
                End If
            End If
            If tblSchoolBySchoolID IsNot Nothing AndAlso Not tblSchoolBySchoolID.ChangeTracker.ChangeTrackingEnabled Then
                tblSchoolBySchoolID.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same steps as the governor fixup, applied to tblTeacher and keyed "tblTeacher" in
    ''' OriginalValues.
    ''' </summary>
    Private Sub FixuptblTeacher(ByVal previousValue As tblTeacher)
        If previousValue IsNot Nothing Then
            RemoveHandler ChangeTracker.ObjectStateChanging, AddressOf previousValue.HandleCascadeDelete
        End If

        If Me.tblTeacher IsNot Nothing Then
            AddHandler ChangeTracker.ObjectStateChanging, AddressOf Me.tblTeacher.HandleCascadeDelete
        End If

        If IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblContact Is Me Then
            previousValue.tblContact = Nothing
        End If

        If Me.tblTeacher IsNot Nothing Then
            Me.tblTeacher.tblContact = Me
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblTeacher") AndAlso ChangeTracker.OriginalValues("tblTeacher") Is Me.tblTeacher Then
                ChangeTracker.OriginalValues.Remove("tblTeacher")
            Else
                ChangeTracker.RecordOriginalValue("tblTeacher", previousValue)
                If previousValue IsNot Nothing AndAlso Not (previousValue.ChangeTracker.State = ObjectState.Added) Then
                    previousValue.MarkAsDeleted()
                End If
            End If
            If Me.tblTeacher IsNot Nothing AndAlso Not Me.tblTeacher.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblTeacher.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same steps as the governor fixup, applied to tblParent and keyed "tblParent" in
    ''' OriginalValues.
    ''' </summary>
    Private Sub FixuptblParent(ByVal previousValue As tblParent)
        If previousValue IsNot Nothing Then
            RemoveHandler ChangeTracker.ObjectStateChanging, AddressOf previousValue.HandleCascadeDelete
        End If

        If Me.tblParent IsNot Nothing Then
            AddHandler ChangeTracker.ObjectStateChanging, AddressOf Me.tblParent.HandleCascadeDelete
        End If

        If IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblContact Is Me Then
            previousValue.tblContact = Nothing
        End If

        If Me.tblParent IsNot Nothing Then
            Me.tblParent.tblContact = Me
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblParent") AndAlso ChangeTracker.OriginalValues("tblParent") Is Me.tblParent Then
                ChangeTracker.OriginalValues.Remove("tblParent")
            Else
                ChangeTracker.RecordOriginalValue("tblParent", previousValue)
                If previousValue IsNot Nothing AndAlso Not (previousValue.ChangeTracker.State = ObjectState.Added) Then
                    previousValue.MarkAsDeleted()
                End If
            End If
            If Me.tblParent IsNot Nothing AndAlso Not Me.tblParent.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblParent.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same steps as the governor fixup, applied to tblPupil and keyed "tblPupil" in
    ''' OriginalValues.
    ''' </summary>
    Private Sub FixuptblPupil(ByVal previousValue As tblPupil)
        If previousValue IsNot Nothing Then
            RemoveHandler ChangeTracker.ObjectStateChanging, AddressOf previousValue.HandleCascadeDelete
        End If

        If Me.tblPupil IsNot Nothing Then
            AddHandler ChangeTracker.ObjectStateChanging, AddressOf Me.tblPupil.HandleCascadeDelete
        End If

        If IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblContact Is Me Then
            previousValue.tblContact = Nothing
        End If

        If Me.tblPupil IsNot Nothing Then
            Me.tblPupil.tblContact = Me
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblPupil") AndAlso ChangeTracker.OriginalValues("tblPupil") Is Me.tblPupil Then
                ChangeTracker.OriginalValues.Remove("tblPupil")
            Else
                ChangeTracker.RecordOriginalValue("tblPupil", previousValue)
                If previousValue IsNot Nothing AndAlso Not (previousValue.ChangeTracker.State = ObjectState.Added) Then
                    previousValue.MarkAsDeleted()
                End If
            End If
            If Me.tblPupil IsNot Nothing AndAlso Not Me.tblPupil.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblPupil.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same steps as the governor fixup, with tblContactByDebtor as the debtor's back-reference and
    ''' "tblDebtorByDebtor" as the key. The property name and the key agree, so the
    ''' return-to-original check at the key lookup finds the entry.
    ''' </summary>
    Private Sub FixuptblDebtorByDebtor(ByVal previousValue As tblDebtor)
        If previousValue IsNot Nothing Then
            RemoveHandler ChangeTracker.ObjectStateChanging, AddressOf previousValue.HandleCascadeDelete
        End If

        If tblDebtorByDebtor IsNot Nothing Then
            AddHandler ChangeTracker.ObjectStateChanging, AddressOf tblDebtorByDebtor.HandleCascadeDelete
        End If

        If IsDeserializing Then
            Return
        End If

        ' Only tblContactByDebtor is cleared here. Any other contact reference on the debtor is
        ' outside this link.
        If previousValue IsNot Nothing AndAlso previousValue.tblContactByDebtor Is Me Then
            previousValue.tblContactByDebtor = Nothing
        End If

        If tblDebtorByDebtor IsNot Nothing Then
            tblDebtorByDebtor.tblContactByDebtor = Me
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblDebtorByDebtor") AndAlso ChangeTracker.OriginalValues("tblDebtorByDebtor") Is tblDebtorByDebtor Then
                ChangeTracker.OriginalValues.Remove("tblDebtorByDebtor")
            Else
                ChangeTracker.RecordOriginalValue("tblDebtorByDebtor", previousValue)
                If previousValue IsNot Nothing AndAlso Not (previousValue.ChangeTracker.State = ObjectState.Added) Then
                    previousValue.MarkAsDeleted()
                End If
            End If
            If tblDebtorByDebtor IsNot Nothing AndAlso Not tblDebtorByDebtor.ChangeTracker.ChangeTrackingEnabled Then
                tblDebtorByDebtor.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same steps as the governor fixup, applied to tblUser and keyed "tblUser" in OriginalValues.
    ''' </summary>
    Private Sub FixuptblUser(ByVal previousValue As tblUser)
        If previousValue IsNot Nothing Then
            RemoveHandler ChangeTracker.ObjectStateChanging, AddressOf previousValue.HandleCascadeDelete
        End If

        If Me.tblUser IsNot Nothing Then
            AddHandler ChangeTracker.ObjectStateChanging, AddressOf Me.tblUser.HandleCascadeDelete
        End If

        If IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblContact Is Me Then
            previousValue.tblContact = Nothing
        End If

        If Me.tblUser IsNot Nothing Then
            Me.tblUser.tblContact = Me
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblUser") AndAlso ChangeTracker.OriginalValues("tblUser") Is Me.tblUser Then
                ChangeTracker.OriginalValues.Remove("tblUser")
            Else
                ChangeTracker.RecordOriginalValue("tblUser", previousValue)
                If previousValue IsNot Nothing AndAlso Not (previousValue.ChangeTracker.State = ObjectState.Added) Then
                    previousValue.MarkAsDeleted()
                End If
            End If
            If Me.tblUser IsNot Nothing AndAlso Not Me.tblUser.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblUser.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Handles change notifications from the tblActivityPlanByCustomerContactID collection. Adding
    ''' an activity plan to the collection sets the plan's tblContactByCustomerContactID to this
    ''' contact, and removing it clears that reference, so either end can be edited.
    ''' </summary>
    Private Sub FixuptblActivityPlanByCustomerContactID(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
        ' Returns before any work, because collection fixups have no event wiring to keep. During
        ' deserialization the items' references and tracking records are restored from the stream.
        If IsDeserializing Then
            Return
        End If

        ' NewItems is filled for Add and Replace events. A Reset leaves both NewItems and OldItems
        ' as Nothing, so clearing the collection changes no item references here.
        If e.NewItems IsNot Nothing Then
            ' Every entry is cast to tblActivityPlan, so an object of another type in the event
            ' raises an InvalidCastException partway through the loop.
            For Each item As tblActivityPlan In e.NewItems
                ' This assignment runs whether or not tracking is on, so the object graph stays
                ' consistent even for untracked contacts.
                item.tblContactByCustomerContactID = Me
                ' An untracked item starts tracking before it is recorded, so the contact's record
                ' and the item's own later changes both exist.
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ' Stores the item under the collection's name, which is the same string used
                    ' for removals below, so an add followed by a remove of one item can be
                    ' paired.
                    ChangeTracker.RecordAdditionToCollectionProperties("tblActivityPlanByCustomerContactID", item)
                End If
            Next
        End If

        ' OldItems is filled for Remove and Replace events. A Replace therefore runs both loops:
        ' the new item is linked above and the old one is unlinked here.
        If e.OldItems IsNot Nothing Then
            For Each item As tblActivityPlan In e.OldItems
                ' The reference is cleared only if it still names this contact. For example, a
                ' plan moved to another contact's collection may already point there, and that
                ' link is kept.
                If item.tblContactByCustomerContactID Is Me Then
                    item.tblContactByCustomerContactID = Nothing
                End If
                ' The removal is recorded even when the item's reference had already moved
                ' elsewhere, since the collection itself lost the item.
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblActivityPlanByCustomerContactID", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as the customer-contact collection, but it sets tblContactByVenueContactID. An
    ''' activity plan can reference contacts through two separate properties, each with its own
    ''' collection and record name, so one contact can be both customer and venue of a plan.
    ''' </summary>
    Private Sub FixuptblActivityPlanByVenueContactID(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblActivityPlan In e.NewItems
                item.tblContactByVenueContactID = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblActivityPlanByVenueContactID", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblActivityPlan In e.OldItems
                If item.tblContactByVenueContactID Is Me Then
                    item.tblContactByVenueContactID = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblActivityPlanByVenueContactID", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Keeps tblCalendarExcludeDate items' tblContact reference in step with the
    ''' tblCalendarExcludeDates collection, and records them under that collection's name.
    ''' </summary>
    Private Sub FixuptblCalendarExcludeDates(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblCalendarExcludeDate In e.NewItems
                item.tblContact = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblCalendarExcludeDates", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblCalendarExcludeDate In e.OldItems
                If item.tblContact Is Me Then
                    item.tblContact = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblCalendarExcludeDates", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Collection of centres for which this contact is tblContactByManager. Adding a centre makes
    ''' this contact its manager, and removing it clears that reference if it still points here.
    ''' </summary>
    Private Sub FixuptblCentreByManager(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblCentre In e.NewItems
                item.tblContactByManager = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblCentreByManager", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblCentre In e.OldItems
                If item.tblContactByManager Is Me Then
                    item.tblContactByManager = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblCentreByManager", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same pattern for tblCommitteeMeetingAttendee items, linked through their tblContact
    ''' reference.
    ''' </summary>
    Private Sub FixuptblCommitteeMeetingAttendees(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblCommitteeMeetingAttendee In e.NewItems
                item.tblContact = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblCommitteeMeetingAttendees", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblCommitteeMeetingAttendee In e.OldItems
                If item.tblContact Is Me Then
                    item.tblContact = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblCommitteeMeetingAttendees", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same pattern for tblCommitteeMember items, linked through their tblContact reference.
    ''' </summary>
    Private Sub FixuptblCommitteeMembers(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblCommitteeMember In e.NewItems
                item.tblContact = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblCommitteeMembers", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblCommitteeMember In e.OldItems
                If item.tblContact Is Me Then
                    item.tblContact = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblCommitteeMembers", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same pattern for tblContactActivity items, linked through tblContactByContactID, with
    ''' additions and removals recorded under "tblContactActivityByContactID".
    ''' </summary>
    Private Sub FixuptblContactActivityByContactID(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblContactActivity In e.NewItems
                item.tblContactByContactID = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblContactActivityByContactID", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblContactActivity In e.OldItems
                If item.tblContactByContactID Is Me Then
                    item.tblContactByContactID = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblContactActivityByContactID", item)
                End If
            Next
        End If
    End Sub

#End Region
End Class
End Namespace
