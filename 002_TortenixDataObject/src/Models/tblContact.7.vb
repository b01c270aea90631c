' Keeps a contact and its child entities pointing at each other when one of the contact's child
' collections changes. Each private handler receives a collection-changed notification for one
' collection. It points every added child's navigation property at this contact and clears that
' property on removed children that still point here. When this contact's change tracker is
' enabled, added children get their own tracking switched on, and additions and removals are
' logged under the collection's name. Every handler does nothing while IsDeserializing is true,
' and tblContactAssociation and tblOpportunity each appear in two collections, with each handler
' writing only its own navigation property.
Imports System.ComponentModel
Imports Newtonsoft.Json
Imports Tortenix.Manager.DataObject

Namespace Models

    Partial Public Class tblContact

        ''' <summary>
        ''' Handles notifications for the tblContactActivityByRecipient collection. Only e is read,
        ''' not sender. Each added activity gets its tblContactByRecipient set to this contact, and
        ''' each removed activity is released.
        ''' </summary>
        Private Sub FixuptblContactActivityByRecipient(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
            ' While deserializing, references and tracker state come from the serialized data, so
            ' rewiring or logging here would record the rebuilt graph as fresh edits.
            If Me.IsDeserializing Then
                Return
            End If

            ' NewItems is filled for Add and Replace notifications. A Reset notification carries
            ' neither list, so both branches skip it and nothing is changed.
            If (Not (e.NewItems) Is Nothing) Then
                Dim item As tblContactActivity
                ' For Each over the untyped list converts each element to tblContactActivity. An
                ' element of another type throws InvalidCastException before its fixup runs.
                For Each item In e.NewItems
                    ' The back reference is set even when tracking is off, so the in-memory graph
                    ' stays two-way whether or not anything is recorded.
                    item.tblContactByRecipient = Me
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        ' The DirectCast expects every child to implement
                        ' IObjectWithChangeTracker, and a child that does not will throw. Tracking
                        ' is started only when it is off, so a child that is already tracking
                        ' keeps its current state.
                        If Not ((DirectCast(item, IObjectWithChangeTracker)).ChangeTracker.ChangeTrackingEnabled) Then
                            DirectCast(item, IObjectWithChangeTracker).StartTracking()
                        End If

                        ' The key names this contact's collection, not the property on the
                        ' activity. The tracker uses it to tell which of the contact's collections
                        ' gained the item.
                        Me.ChangeTracker.RecordAdditionToCollectionProperties("tblContactActivityByRecipient", item)

                    End If
                Next
            End If

            ' Old items are handled after new ones. In a Replace, the incoming activity is
            ' therefore wired up first and the outgoing one released second.
            If (Not (e.OldItems) Is Nothing) Then
                Dim item As tblContactActivity
                For Each item In e.OldItems
                    ' The reference check keeps a child that has already moved to another contact
                    ' attached to its new owner. For example, if activity A has
                    ' tblContactByRecipient set to contact C2 and is then removed here, A stays
                    ' attached to C2.
                    If ReferenceEquals(item.tblContactByRecipient, Me) Then
                        item.tblContactByRecipient = Nothing
                    End If
                    ' The removal is recorded whether or not the removed child is itself tracking.
                    ' No StartTracking call is made on this path.
                    If Me.ChangeTracker.ChangeTrackingEnabled Then

                        Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblContactActivityByRecipient", item)

                    End If
                Next
            End If
        End Sub


        ''' <summary>
        ''' Handles the collection of associations in which this contact is the parent side. It
        ''' writes tblContactByParentContactID and logs under the parent key.
        ''' </summary>
        Private Sub FixuptblContactAssociationByParentContactID(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
            If Me.IsDeserializing Then
                Return
            End If

            If (Not (e.NewItems) Is Nothing) Then
                Dim item As tblContactAssociation
                For Each item In e.NewItems
                    ' Only the parent-side navigation property is touched. An association whose
                    ' child side also points at this contact keeps that link.
                    item.tblContactByParentContactID = Me
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        If Not ((DirectCast(item, IObjectWithChangeTracker)).ChangeTracker.ChangeTrackingEnabled) Then
                            DirectCast(item, IObjectWithChangeTracker).StartTracking()
                        End If

                        ' Both association collections hold tblContactAssociation objects, so the
                        ' separate key lets the tracker tell parent-side additions from child-side
                        ' ones.
                        Me.ChangeTracker.RecordAdditionToCollectionProperties("tblContactAssociationByParentContactID", item)

                    End If
                Next
            End If

            If (Not (e.OldItems) Is Nothing) Then
                Dim item As tblContactAssociation
                For Each item In e.OldItems
                    ' If the parent side has already been reassigned to another contact, removing
                    ' the association here leaves that new parent in place.
                    If ReferenceEquals(item.tblContactByParentContactID, Me) Then
                        item.tblContactByParentContactID = Nothing
                    End If
                    If Me.ChangeTracker.ChangeTrackingEnabled Then

                        ' Logged even when the association's parent side was not cleared, because
                        ' the removal from this contact's collection happened either way.
                        Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblContactAssociationByParentContactID", item)

                    End If
                Next
            End If
        End Sub


        ''' <summary>
        ''' Mirror of the parent-side handler for the child side: the same item type, but
        ''' tblContactByChildContactID and its own key. For example, if association A has both sides
        ''' set to this contact and is removed only from this collection, A keeps its parent link
        ''' and loses its child link.
        ''' </summary>
        Private Sub FixuptblContactAssociationByChildContactID(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
            If Me.IsDeserializing Then
                Return
            End If

            If (Not (e.NewItems) Is Nothing) Then
                Dim item As tblContactAssociation
                For Each item In e.NewItems
                    ' When this contact is both parent and child of one association, the
                    ' association appears in both collections, and each handler sets just one
                    ' side.
                    item.tblContactByChildContactID = Me
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        If Not ((DirectCast(item, IObjectWithChangeTracker)).ChangeTracker.ChangeTrackingEnabled) Then
                            DirectCast(item, IObjectWithChangeTracker).StartTracking()
                        End If

                        ' The child-side key must differ from the parent-side key used above, or
                        ' the tracker could not tell the two collections apart.
                        Me.ChangeTracker.RecordAdditionToCollectionProperties("tblContactAssociationByChildContactID", item)

                    End If
                Next
            End If

            If (Not (e.OldItems) Is Nothing) Then
                Dim item As tblContactAssociation
                For Each item In e.OldItems
                    ' The check compares references, not keys. A different tblContact instance
                    ' that represents the same record does not count as a match, so its link is
                    ' left alone.
                    If ReferenceEquals(item.tblContactByChildContactID, Me) Then
                        item.tblContactByChildContactID = Nothing
                    End If
                    If Me.ChangeTracker.ChangeTrackingEnabled Then

                        Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblContactAssociationByChildContactID", item)

                    End If
                Next
            End If
        End Sub


        ''' <summary>
        ''' Keeps tblContactDocuments and each document's tblContact property consistent.
        ''' </summary>
        Private Sub FixuptblContactDocuments(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
            If Me.IsDeserializing Then
                Return
            End If

            ' A notification may carry several new documents, and each is fixed up and logged in
            ' list order.
            If (Not (e.NewItems) Is Nothing) Then
                Dim item As tblContactDocument
                For Each item In e.NewItems
                    ' Adding the same document twice raises two notifications. Each reassigns
                    ' tblContact and calls RecordAdditionToCollectionProperties again with that
                    ' document.
                    item.tblContact = Me
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        If Not ((DirectCast(item, IObjectWithChangeTracker)).ChangeTracker.ChangeTrackingEnabled) Then
                            DirectCast(item, IObjectWithChangeTracker).StartTracking()
                        End If

                        ' If this contact's tracking is off, this handler never passes the
                        ' addition to the tracker, although the back reference above is still set.
                        Me.ChangeTracker.RecordAdditionToCollectionProperties("tblContactDocuments", item)

                    End If
                Next
            End If

            If (Not (e.OldItems) Is Nothing) Then
                Dim item As tblContactDocument
                For Each item In e.OldItems
                    ' A document that already points elsewhere is left untouched apart from the
                    ' removal being logged below.
                    If ReferenceEquals(item.tblContact, Me) Then
                        item.tblContact = Nothing
                    End If
                    If Me.ChangeTracker.ChangeTrackingEnabled Then

                        Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblContactDocuments", item)

                    End If
                Next
            End If
        End Sub


        ''' <summary>
        ''' Keeps tblContactListMembers and each member's tblContact property consistent.
        ''' </summary>
        Private Sub FixuptblContactListMembers(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
            If Me.IsDeserializing Then
                Return
            End If

            If (Not (e.NewItems) Is Nothing) Then
                Dim item As tblContactListMember
                For Each item In e.NewItems
                    item.tblContact = Me
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        ' The child's own tracking is switched on before the addition is logged,
                        ' so the child's tracker is already enabled when the contact records the
                        ' link.
                        If Not ((DirectCast(item, IObjectWithChangeTracker)).ChangeTracker.ChangeTrackingEnabled) Then
                            DirectCast(item, IObjectWithChangeTracker).StartTracking()
                        End If

                        Me.ChangeTracker.RecordAdditionToCollectionProperties("tblContactListMembers", item)

                    End If
                Next
            End If

            If (Not (e.OldItems) Is Nothing) Then
                Dim item As tblContactListMember
                For Each item In e.OldItems
                    ' Clearing tblContact on the removed member takes effect even while tracking
                    ' is off, so the in-memory graph is updated either way.
                    If ReferenceEquals(item.tblContact, Me) Then
                        item.tblContact = Nothing
                    End If
                    If Me.ChangeTracker.ChangeTrackingEnabled Then

                        Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblContactListMembers", item)

                    End If
                Next
            End If
        End Sub


        ''' <summary>
        ''' Keeps tblContactPublishProfiles and each profile's tblContact property consistent.
        ''' </summary>
        Private Sub FixuptblContactPublishProfiles(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
            If Me.IsDeserializing Then
                Return
            End If

            ' For a Replace of profile X with profile Y, NewItems holds Y and OldItems holds X. Y
            ' is attached first, and then X is released if it still points here.
            If (Not (e.NewItems) Is Nothing) Then
                Dim item As tblContactPublishProfile
                For Each item In e.NewItems
                    item.tblContact = Me
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        If Not ((DirectCast(item, IObjectWithChangeTracker)).ChangeTracker.ChangeTrackingEnabled) Then
                            DirectCast(item, IObjectWithChangeTracker).StartTracking()
                        End If

                        Me.ChangeTracker.RecordAdditionToCollectionProperties("tblContactPublishProfiles", item)

                    End If
                Next
            End If

            If (Not (e.OldItems) Is Nothing) Then
                Dim item As tblContactPublishProfile
                For Each item In e.OldItems
                    ' The ReferenceEquals test keeps a profile that was re-parented before its
                    ' removal notification arrived attached to its new owner.
                    If ReferenceEquals(item.tblContact, Me) Then
                        item.tblContact = Nothing
                    End If
                    If Me.ChangeTracker.ChangeTrackingEnabled Then

                        Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblContactPublishProfiles", item)

                    End If
                Next
            End If
        End Sub


        ''' <summary>
        ''' Keeps tblDiaryEventActivities and each entry's tblContact property consistent.
        ''' </summary>
        Private Sub FixuptblDiaryEventActivities(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
            ' This check comes before any cast or assignment, so during deserialization nothing
            ' about the items is inspected at all.
            If Me.IsDeserializing Then
                Return
            End If

            If (Not (e.NewItems) Is Nothing) Then
                Dim item As tblDiaryEventActivity
                For Each item In e.NewItems
                    item.tblContact = Me
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        If Not ((DirectCast(item, IObjectWithChangeTracker)).ChangeTracker.ChangeTrackingEnabled) Then
                            DirectCast(item, IObjectWithChangeTracker).StartTracking()
                        End If

                        ' The key matches the handler's collection name, tblDiaryEventActivities,
                        ' rather than the item type name.
                        Me.ChangeTracker.RecordAdditionToCollectionProperties("tblDiaryEventActivities", item)

                    End If
                Next
            End If

            If (Not (e.OldItems) Is Nothing) Then
                Dim item As tblDiaryEventActivity
                For Each item In e.OldItems
                    If ReferenceEquals(item.tblContact, Me) Then
                        item.tblContact = Nothing
                    End If
                    If Me.ChangeTracker.ChangeTrackingEnabled Then

                        Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblDiaryEventActivities", item)

                    End If
                Next
            End If
        End Sub


        ''' <summary>
        ''' Keeps tblDiaryTeachers and each teacher entry's tblContact property consistent.
        ''' </summary>
        Private Sub FixuptblDiaryTeachers(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
            If Me.IsDeserializing Then
                Return
            End If

            If (Not (e.NewItems) Is Nothing) Then
                Dim item As tblDiaryTeacher
                For Each item In e.NewItems
                    ' Setting tblContact here is what keeps the teacher entry's side of the link
                    ' in step with this collection.
                    item.tblContact = Me
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        If Not ((DirectCast(item, IObjectWithChangeTracker)).ChangeTracker.ChangeTrackingEnabled) Then
                            DirectCast(item, IObjectWithChangeTracker).StartTracking()
                        End If

                        Me.ChangeTracker.RecordAdditionToCollectionProperties("tblDiaryTeachers", item)

                    End If
                Next
            End If

            If (Not (e.OldItems) Is Nothing) Then
                Dim item As tblDiaryTeacher
                For Each item In e.OldItems
                    ' A removed entry whose tblContact is already Nothing fails the reference test
                    ' and is left as is, but its removal is still logged.
                    If ReferenceEquals(item.tblContact, Me) Then
                        item.tblContact = Nothing
                    End If
                    If Me.ChangeTracker.ChangeTrackingEnabled Then

                        Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblDiaryTeachers", item)

                    End If
                Next
            End If
        End Sub


        ''' <summary>
        ''' Keeps tblDiaryPupils and each pupil entry's tblContact property consistent.
        ''' </summary>
        Private Sub FixuptblDiaryPupils(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
            If Me.IsDeserializing Then
                Return
            End If

            If (Not (e.NewItems) Is Nothing) Then
                Dim item As tblDiaryPupil
                For Each item In e.NewItems
                    item.tblContact = Me
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        ' If StartTracking throws, the addition is not recorded, but tblContact
                        ' has already been set on the pupil entry.
                        If Not ((DirectCast(item, IObjectWithChangeTracker)).ChangeTracker.ChangeTrackingEnabled) Then
                            DirectCast(item, IObjectWithChangeTracker).StartTracking()
                        End If

                        Me.ChangeTracker.RecordAdditionToCollectionProperties("tblDiaryPupils", item)

                    End If
                Next
            End If

            ' OldItems is filled for Remove and Replace notifications. Each removed pupil entry is
            ' handled independently of the others.
            If (Not (e.OldItems) Is Nothing) Then
                Dim item As tblDiaryPupil
                For Each item In e.OldItems
                    If ReferenceEquals(item.tblContact, Me) Then
                        item.tblContact = Nothing
                    End If
                    If Me.ChangeTracker.ChangeTrackingEnabled Then

                        Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblDiaryPupils", item)

                    End If
                Next
            End If
        End Sub


        ''' <summary>
        ''' Keeps tblDiaryUsers and each user entry's tblContact property consistent.
        ''' </summary>
        Private Sub FixuptblDiaryUsers(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
            If Me.IsDeserializing Then
                Return
            End If

            If (Not (e.NewItems) Is Nothing) Then
                Dim item As tblDiaryUser
                For Each item In e.NewItems
                    item.tblContact = Me
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        If Not ((DirectCast(item, IObjectWithChangeTracker)).ChangeTracker.ChangeTrackingEnabled) Then
                            DirectCast(item, IObjectWithChangeTracker).StartTracking()
                        End If

                        ' Nothing is logged unless this contact's own tracker is enabled. Whether
                        ' the child is tracking affects only the StartTracking call above.
                        Me.ChangeTracker.RecordAdditionToCollectionProperties("tblDiaryUsers", item)

                    End If
                Next
            End If

            If (Not (e.OldItems) Is Nothing) Then
                Dim item As tblDiaryUser
                For Each item In e.OldItems
                    If ReferenceEquals(item.tblContact, Me) Then
                        item.tblContact = Nothing
                    End If
                    If Me.ChangeTracker.ChangeTrackingEnabled Then

                        Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblDiaryUsers", item)

                    End If
                Next
            End If
        End Sub


        ''' <summary>
        ''' Keeps tblEventGroupBookings and each booking's tblContact property consistent.
        ''' </summary>
        Private Sub FixuptblEventGroupBookings(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
            If Me.IsDeserializing Then
                Return
            End If

            If (Not (e.NewItems) Is Nothing) Then
                Dim item As tblEventGroupBooking
                For Each item In e.NewItems
                    item.tblContact = Me
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        If Not ((DirectCast(item, IObjectWithChangeTracker)).ChangeTracker.ChangeTrackingEnabled) Then
                            DirectCast(item, IObjectWithChangeTracker).StartTracking()
                        End If

                        ' Bookings added while tracking is on become tracked themselves, so later
                        ' edits to a booking go through its own tracker.
                        Me.ChangeTracker.RecordAdditionToCollectionProperties("tblEventGroupBookings", item)

                    End If
                Next
            End If

            If (Not (e.OldItems) Is Nothing) Then
                Dim item As tblEventGroupBooking
                For Each item In e.OldItems
                    ' Only a booking still linked to this exact instance is detached, so moving a
                    ' booking between contacts does not leave it without an owner.
                    If ReferenceEquals(item.tblContact, Me) Then
                        item.tblContact = Nothing
                    End If
                    If Me.ChangeTracker.ChangeTrackingEnabled Then

                        Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblEventGroupBookings", item)

                    End If
                Next
            End If
        End Sub


        ''' <summary>
        ''' Keeps tblEventSchedules and each schedule's tblContact property consistent.
        ''' </summary>
        Private Sub FixuptblEventSchedules(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
            If Me.IsDeserializing Then
                Return
            End If

            If (Not (e.NewItems) Is Nothing) Then
                Dim item As tblEventSchedule
                For Each item In e.NewItems
                    item.tblContact = Me
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        If Not ((DirectCast(item, IObjectWithChangeTracker)).ChangeTracker.ChangeTrackingEnabled) Then
                            DirectCast(item, IObjectWithChangeTracker).StartTracking()
                        End If

                        ' The addition is logged once per notification, with the schedule itself
                        ' passed as the item.
                        Me.ChangeTracker.RecordAdditionToCollectionProperties("tblEventSchedules", item)

                    End If
                Next
            End If

            If (Not (e.OldItems) Is Nothing) Then
                Dim item As tblEventSchedule
                For Each item In e.OldItems
                    If ReferenceEquals(item.tblContact, Me) Then
                        item.tblContact = Nothing
                    End If
                    If Me.ChangeTracker.ChangeTrackingEnabled Then

                        Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblEventSchedules", item)

                    End If
                Next
            End If
        End Sub


        ''' <summary>
        ''' Keeps tblOnlineTuitionLines and each line's tblContact property consistent.
        ''' </summary>
        Private Sub FixuptblOnlineTuitionLines(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
            If Me.IsDeserializing Then
                Return
            End If

            If (Not (e.NewItems) Is Nothing) Then
                Dim item As tblOnlineTuitionLine
                For Each item In e.NewItems
                    item.tblContact = Me
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        If Not ((DirectCast(item, IObjectWithChangeTracker)).ChangeTracker.ChangeTrackingEnabled) Then
                            DirectCast(item, IObjectWithChangeTracker).StartTracking()
                        End If

                        ' The key names this collection. A wrong string here would log the line
                        ' under a different collection than the one that changed.
                        Me.ChangeTracker.RecordAdditionToCollectionProperties("tblOnlineTuitionLines", item)

                    End If
                Next
            End If

            If (Not (e.OldItems) Is Nothing) Then
                Dim item As tblOnlineTuitionLine
                For Each item In e.OldItems
                    ' A tuition line removed after being reassigned keeps its new contact, and
                    ' only the removal from this collection is logged.
                    If ReferenceEquals(item.tblContact, Me) Then
                        item.tblContact = Nothing
                    End If
                    If Me.ChangeTracker.ChangeTrackingEnabled Then

                        Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblOnlineTuitionLines", item)

                    End If
                Next
            End If
        End Sub


        ''' <summary>
        ''' Handles opportunities in which this contact fills the ContactID role. It writes
        ''' tblContactByContactID and logs under tblOpportunityByContactID.
        ''' </summary>
        Private Sub FixuptblOpportunityByContactID(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
            If Me.IsDeserializing Then
                Return
            End If

            If (Not (e.NewItems) Is Nothing) Then
                Dim item As tblOpportunity
                For Each item In e.NewItems
                    ' The account-side property on the same opportunity is not touched, so a
                    ' contact can be both the contact and the account of one opportunity.
                    item.tblContactByContactID = Me
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        If Not ((DirectCast(item, IObjectWithChangeTracker)).ChangeTracker.ChangeTrackingEnabled) Then
                            DirectCast(item, IObjectWithChangeTracker).StartTracking()
                        End If

                        Me.ChangeTracker.RecordAdditionToCollectionProperties("tblOpportunityByContactID", item)

                    End If
                Next
            End If

            If (Not (e.OldItems) Is Nothing) Then
                Dim item As tblOpportunity
                For Each item In e.OldItems
                    ' Only the ContactID-side link is cleared. For example, removing opportunity O
                    ' from this collection while O's account side also points here leaves
                    ' tblContactByAccountID set.
                    If ReferenceEquals(item.tblContactByContactID, Me) Then
                        item.tblContactByContactID = Nothing
                    End If
                    If Me.ChangeTracker.ChangeTrackingEnabled Then

                        Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblOpportunityByContactID", item)

                    End If
                Next
            End If
        End Sub


        ''' <summary>
        ''' Handles opportunities in which this contact fills the AccountID role. It writes
        ''' tblContactByAccountID and logs under its own key.
        ''' </summary>
        Private Sub FixuptblOpportunityByAccountID(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
            If Me.IsDeserializing Then
                Return
            End If

            If (Not (e.NewItems) Is Nothing) Then
                Dim item As tblOpportunity
                For Each item In e.NewItems
                    ' Setting the account side here is independent of the ContactID-side handler
                    ' above, even when the same opportunity is in both collections.
                    item.tblContactByAccountID = Me
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        If Not ((DirectCast(item, IObjectWithChangeTracker)).ChangeTracker.ChangeTrackingEnabled) Then
                            DirectCast(item, IObjectWithChangeTracker).StartTracking()
                        End If

                        ' The account-side key keeps these entries separate from ContactID-side
                        ' additions of the same tblOpportunity type.
                        Me.ChangeTracker.RecordAdditionToCollectionProperties("tblOpportunityByAccountID", item)

                    End If
                Next
            End If

            If (Not (e.OldItems) Is Nothing) Then
                Dim item As tblOpportunity
                For Each item In e.OldItems
                    ' The reference check applies to the account side only. An opportunity already
                    ' moved to another account keeps that account.
                    If ReferenceEquals(item.tblContactByAccountID, Me) Then
                        item.tblContactByAccountID = Nothing
                    End If
                    If Me.ChangeTracker.ChangeTrackingEnabled Then

                        Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblOpportunityByAccountID", item)

                    End If
                Next
            End If
        End Sub


        ''' <summary>
        ''' Keeps the tblProspectus collection and each tblProspectu item's tblContact property
        ''' consistent.
        ''' </summary>
        Private Sub FixuptblProspectus(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
            If Me.IsDeserializing Then
                Return
            End If

            If (Not (e.NewItems) Is Nothing) Then
                ' Items are declared as tblProspectu while the collection key below is
                ' tblProspectus, so the key does not follow the item type's name.
                Dim item As tblProspectu
                For Each item In e.NewItems
                    item.tblContact = Me
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        If Not ((DirectCast(item, IObjectWithChangeTracker)).ChangeTracker.ChangeTrackingEnabled) Then
                            DirectCast(item, IObjectWithChangeTracker).StartTracking()
                        End If

                        Me.ChangeTracker.RecordAdditionToCollectionProperties("tblProspectus", item)

                    End If
                Next
            End If

            If (Not (e.OldItems) Is Nothing) Then
                Dim item As tblProspectu
                For Each item In e.OldItems
                    ' Clearing happens only when the item still references this contact, so an
                    ' item already re-parented keeps its new contact.
                    If ReferenceEquals(item.tblContact, Me) Then
                        item.tblContact = Nothing
                    End If
                    If Me.ChangeTracker.ChangeTrackingEnabled Then

                        Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblProspectus", item)

                    End If
                Next
            End If
        End Sub


        ''' <summary>
        ''' Keeps tblPupilApplications and each application's tblContact property consistent.
        ''' </summary>
        Private Sub FixuptblPupilApplications(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
            If Me.IsDeserializing Then
                Return
            End If

            If (Not (e.NewItems) Is Nothing) Then
                Dim item As tblPupilApplication
                For Each item In e.NewItems
                    item.tblContact = Me
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        If Not ((DirectCast(item, IObjectWithChangeTracker)).ChangeTracker.ChangeTrackingEnabled) Then
                            DirectCast(item, IObjectWithChangeTracker).StartTracking()
                        End If

                        ' An application added while this contact is not tracking gets its back
                        ' reference but no tracking and no recorded addition.
                        Me.ChangeTracker.RecordAdditionToCollectionProperties("tblPupilApplications", item)

                    End If
                Next
            End If

            If (Not (e.OldItems) Is Nothing) Then
                Dim item As tblPupilApplication
                For Each item In e.OldItems
                    If ReferenceEquals(item.tblContact, Me) Then
                        item.tblContact = Nothing
                    End If
                    If Me.ChangeTracker.ChangeTrackingEnabled Then

                        Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblPupilApplications", item)

                    End If
                Next
            End If
        End Sub


        ''' <summary>
        ''' Keeps tblPupilProvisions and each provision's tblContact property consistent.
        ''' </summary>
        Private Sub FixuptblPupilProvisions(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
            If Me.IsDeserializing Then
                Return
            End If

            If (Not (e.NewItems) Is Nothing) Then
                Dim item As tblPupilProvision
                For Each item In e.NewItems
                    item.tblContact = Me
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        If Not ((DirectCast(item, IObjectWithChangeTracker)).ChangeTracker.ChangeTrackingEnabled) Then
                            DirectCast(item, IObjectWithChangeTracker).StartTracking()
                        End If

                        ' When this contact is tracking, a provision that is not yet tracking has
                        ' StartTracking called first, and then the addition is logged under
                        ' tblPupilProvisions.
                        Me.ChangeTracker.RecordAdditionToCollectionProperties("tblPupilProvisions", item)

                    End If
                Next
            End If

            If (Not (e.OldItems) Is Nothing) Then
                Dim item As tblPupilProvision
                For Each item In e.OldItems
                    If ReferenceEquals(item.tblContact, Me) Then
                        item.tblContact = Nothing
                    End If
                    If Me.ChangeTracker.ChangeTrackingEnabled Then

                        ' The removal is logged after the back reference is cleared, so the
                        ' provision no longer points here by the time the tracker is told.
                        Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblPupilProvisions", item)

                    End If
                Next
            End If
        End Sub


    End Class

End Namespace
