' Walks one step of the entity graph. Each shared Traverse routine takes one entity and a visitor,
' and passes every non-null related entity to visitor.Visit: a single reference once, and a
' collection member by member. The routines never recurse themselves, so any deeper walk can only
' come from what the visitor's Visit does next. Links are followed in both directions; for
' example, a committee meeting visits its attendees and each attendee visits its meeting. Nothing
' here records what has already been seen, so ending a walk that meets such a cycle is up to the
' visitor. The order of the If blocks fixes the order in which the visitor receives related
' entities.
Namespace Models
Partial Public Class EntitiesExtensions

    ''' <summary>
    ''' Visits the attendee rows first, then the owning committee. With three attendees and a
    ''' committee set, Visit runs four times in that order; with no attendees and no committee, it
    ''' does not run at all.
    ''' </summary>
    Shared Sub TraversetblCommitteeMeeting(entity As tblCommitteeMeeting, visitor As EntitiesIterator)

        ' A collection that is Nothing is skipped, so For Each never runs on a null reference. An
        ' empty collection simply yields no Visit calls.
        If entity.tblCommitteeMeetingAttendees IsNot Nothing Then
            For Each child In entity.tblCommitteeMeetingAttendees
                visitor.Visit(child)
            Next
        End If

        ' Single references get the same guard, so a missing committee adds no call rather than
        ' passing Nothing to Visit.
        If entity.tblCommittee IsNot Nothing Then
            visitor.Visit(entity.tblCommittee)
        End If

    End Sub

    ''' <summary>
    ''' An attendee points back to its meeting. A meeting that visits this attendee is therefore
    ''' handed back to the visitor from here.
    ''' </summary>
    Shared Sub TraversetblCommitteeMeetingAttendee(entity As tblCommitteeMeetingAttendee, visitor As EntitiesIterator)

        If entity.tblCommitteeMeeting IsNot Nothing Then
            visitor.Visit(entity.tblCommitteeMeeting)
        End If

        If entity.tblContact IsNot Nothing Then
            visitor.Visit(entity.tblContact)
        End If

    End Sub

    ''' <summary>
    ''' A member row has only single references, so it produces at most three Visit calls, one each
    ''' for type, contact and committee, in that order.
    ''' </summary>
    Shared Sub TraversetblCommitteeMember(entity As tblCommitteeMember, visitor As EntitiesIterator)

        If entity.tblCommitteeMemberType IsNot Nothing Then
            visitor.Visit(entity.tblCommitteeMemberType)
        End If

        If entity.tblContact IsNot Nothing Then
            visitor.Visit(entity.tblContact)
        End If

        If entity.tblCommittee IsNot Nothing Then
            visitor.Visit(entity.tblCommittee)
        End If

    End Sub

    ''' <summary>
    ''' The members listed here each visit this type again through TraversetblCommitteeMember, so
    ''' type and member reach each other.
    ''' </summary>
    Shared Sub TraversetblCommitteeMemberType(entity As tblCommitteeMemberType, visitor As EntitiesIterator)

        If entity.tblCommitteeMembers IsNot Nothing Then
            For Each child In entity.tblCommitteeMembers
                visitor.Visit(child)
            Next
        End If

    End Sub

    ''' <summary>
    ''' The body is empty, so a configuration row leads the visitor to no other entity.
    ''' </summary>
    Shared Sub TraversetblConfiguration(entity As tblConfiguration, visitor As EntitiesIterator)

    End Sub

    ''' <summary>
    ''' Contact is the widest routine here, mixing single references such as bank, employee,
    ''' teacher, parent, pupil and user with many collections. Several pairs reach the same target
    ''' type through different properties, such as activity plans by customer and by venue contact.
    ''' A plan found in both lists is therefore passed to Visit twice, since nothing removes
    ''' duplicates.
    ''' </summary>
    Shared Sub TraversetblContact(entity As tblContact, visitor As EntitiesIterator)

        If entity.tblActivityPlanByCustomerContactID IsNot Nothing Then
            For Each child In entity.tblActivityPlanByCustomerContactID
                visitor.Visit(child)
            Next
        End If

        ' This list is walked separately from the one above, so its members follow all
        ' customer-side plans in the order the visitor sees them.
        If entity.tblActivityPlanByVenueContactID IsNot Nothing Then
            For Each child In entity.tblActivityPlanByVenueContactID
                visitor.Visit(child)
            Next
        End If

        If entity.tblBank IsNot Nothing Then
            visitor.Visit(entity.tblBank)
        End If

        If entity.tblBusinessType IsNot Nothing Then
            visitor.Visit(entity.tblBusinessType)
        End If

        If entity.tblCalendarExcludeDates IsNot Nothing Then
            For Each child In entity.tblCalendarExcludeDates
                visitor.Visit(child)
            Next
        End If

        ' tblCentreByCentreID is one centre, while tblCentreByManager below is a collection. The
        ' same centre found through both is visited once for each.
        If entity.tblCentreByCentreID IsNot Nothing Then
            visitor.Visit(entity.tblCentreByCentreID)
        End If

        If entity.tblCentreByManager IsNot Nothing Then
            For Each child In entity.tblCentreByManager
                visitor.Visit(child)
            Next
        End If

        If entity.tblCommitteeMeetingAttendees IsNot Nothing Then
            For Each child In entity.tblCommitteeMeetingAttendees
                visitor.Visit(child)
            Next
        End If

        If entity.tblCommitteeMembers IsNot Nothing Then
            For Each child In entity.tblCommitteeMembers
                visitor.Visit(child)
            Next
        End If

        If entity.tblJobRole IsNot Nothing Then
            visitor.Visit(entity.tblJobRole)
        End If

        ' An activity listed in both this collection and the next is passed to Visit once per
        ' collection.
        If entity.tblContactActivityByContactID IsNot Nothing Then
            For Each child In entity.tblContactActivityByContactID
                visitor.Visit(child)
            Next
        End If

        If entity.tblContactActivityByRecipient IsNot Nothing Then
            For Each child In entity.tblContactActivityByRecipient
                visitor.Visit(child)
            Next
        End If

        ' tblContactAssociation visits its parent and child contacts in turn. A contact and its
        ' associations therefore lead back to one another through these two lists and that
        ' routine.
        If entity.tblContactAssociationByParentContactID IsNot Nothing Then
            For Each child In entity.tblContactAssociationByParentContactID
                visitor.Visit(child)
            Next
        End If

        If entity.tblContactAssociationByChildContactID IsNot Nothing Then
            For Each child In entity.tblContactAssociationByChildContactID
                visitor.Visit(child)
            Next
        End If

        If entity.tblContactDocuments IsNot Nothing Then
            For Each child In entity.tblContactDocuments
                visitor.Visit(child)
            Next
        End If

        If entity.tblContactListMembers IsNot Nothing Then
            For Each child In entity.tblContactListMembers
                visitor.Visit(child)
            Next
        End If

        If entity.tblContactPublishProfiles IsNot Nothing Then
            For Each child In entity.tblContactPublishProfiles
                visitor.Visit(child)
            Next
        End If

        If entity.tblCreditor IsNot Nothing Then
            visitor.Visit(entity.tblCreditor)
        End If

        If entity.tblDiaryEventActivities IsNot Nothing Then
            For Each child In entity.tblDiaryEventActivities
                visitor.Visit(child)
            Next
        End If

        If entity.tblDiaryTeachers IsNot Nothing Then
            For Each child In entity.tblDiaryTeachers
                visitor.Visit(child)
            Next
        End If

        If entity.tblDiaryPupils IsNot Nothing Then
            For Each child In entity.tblDiaryPupils
                visitor.Visit(child)
            Next
        End If

        If entity.tblDiaryUsers IsNot Nothing Then
            For Each child In entity.tblDiaryUsers
                visitor.Visit(child)
            Next
        End If

        ' Employee, governor, group, teacher, parent, pupil and user are single references on a
        ' contact. Each adds at most one call, placed where its block sits in this sequence.
        If entity.tblEmployee IsNot Nothing Then
            visitor.Visit(entity.tblEmployee)
        End If

        If entity.tblEventGroupBookings IsNot Nothing Then
            For Each child In entity.tblEventGroupBookings
                visitor.Visit(child)
            Next
        End If

        If entity.tblEventSchedules IsNot Nothing Then
            For Each child In entity.tblEventSchedules
                visitor.Visit(child)
            Next
        End If

        If entity.tblGovernor IsNot Nothing Then
            visitor.Visit(entity.tblGovernor)
        End If

        If entity.tblGroup IsNot Nothing Then
            visitor.Visit(entity.tblGroup)
        End If

        If entity.tblNTC IsNot Nothing Then
            visitor.Visit(entity.tblNTC)
        End If

        If entity.tblNTD IsNot Nothing Then
            visitor.Visit(entity.tblNTD)
        End If

        If entity.tblOnlineTuitionLines IsNot Nothing Then
            For Each child In entity.tblOnlineTuitionLines
                visitor.Visit(child)
            Next
        End If

        If entity.tblOpportunityByContactID IsNot Nothing Then
            For Each child In entity.tblOpportunityByContactID
                visitor.Visit(child)
            Next
        End If

        If entity.tblOpportunityByAccountID IsNot Nothing Then
            For Each child In entity.tblOpportunityByAccountID
                visitor.Visit(child)
            Next
        End If

        If entity.tblProspectus IsNot Nothing Then
            For Each child In entity.tblProspectus
                visitor.Visit(child)
            Next
        End If

        If entity.tblPupilApplications IsNot Nothing Then
            For Each child In entity.tblPupilApplications
                visitor.Visit(child)
            Next
        End If

        If entity.tblPupilProvisions IsNot Nothing Then
            For Each child In entity.tblPupilProvisions
                visitor.Visit(child)
            Next
        End If

        If entity.tblRepairer IsNot Nothing Then
            visitor.Visit(entity.tblRepairer)
        End If

        If entity.tblResourceApplications IsNot Nothing Then
            For Each child In entity.tblResourceApplications
                visitor.Visit(child)
            Next
        End If

        If entity.tblResourceHireLoans IsNot Nothing Then
            For Each child In entity.tblResourceHireLoans
                visitor.Visit(child)
            Next
        End If

        ' tblSchoolBySchoolID is one school, while the three collections below are separate lists.
        ' A school present in more than one of them is visited once per list, and once more if it
        ' is also this single reference.
        If entity.tblSchoolBySchoolID IsNot Nothing Then
            visitor.Visit(entity.tblSchoolBySchoolID)
        End If

        If entity.tblSchoolByPrimaryContactID IsNot Nothing Then
            For Each child In entity.tblSchoolByPrimaryContactID
                visitor.Visit(child)
            Next
        End If

        If entity.tblSchoolBySecondaryContactID IsNot Nothing Then
            For Each child In entity.tblSchoolBySecondaryContactID
                visitor.Visit(child)
            Next
        End If

        If entity.tblSchoolByThirdContactID IsNot Nothing Then
            For Each child In entity.tblSchoolByThirdContactID
                visitor.Visit(child)
            Next
        End If

        If entity.tblSMSLogs IsNot Nothing Then
            For Each child In entity.tblSMSLogs
                visitor.Visit(child)
            Next
        End If

        If entity.tblTeacher IsNot Nothing Then
            visitor.Visit(entity.tblTeacher)
        End If

        If entity.tblVenueRooms IsNot Nothing Then
            For Each child In entity.tblVenueRooms
                visitor.Visit(child)
            Next
        End If

        If entity.tblPupilWaitingLists IsNot Nothing Then
            For Each child In entity.tblPupilWaitingLists
                visitor.Visit(child)
            Next
        End If

        If entity.tblParent IsNot Nothing Then
            visitor.Visit(entity.tblParent)
        End If

        If entity.tblPupil IsNot Nothing Then
            visitor.Visit(entity.tblPupil)
        End If

        ' The same pattern as schools: one debtor reference, then three debtor lists. Repeated
        ' debtors are passed to Visit once per place they appear.
        If entity.tblDebtorByDebtor IsNot Nothing Then
            visitor.Visit(entity.tblDebtorByDebtor)
        End If

        If entity.tblDebtorByPrimaryContactID IsNot Nothing Then
            For Each child In entity.tblDebtorByPrimaryContactID
                visitor.Visit(child)
            Next
        End If

        If entity.tblDebtorBySecondaryContactID IsNot Nothing Then
            For Each child In entity.tblDebtorBySecondaryContactID
                visitor.Visit(child)
            Next
        End If

        If entity.tblDebtorByThirdContactID IsNot Nothing Then
            For Each child In entity.tblDebtorByThirdContactID
                visitor.Visit(child)
            Next
        End If

        If entity.tblOnlineApplicationLines IsNot Nothing Then
            For Each child In entity.tblOnlineApplicationLines
                visitor.Visit(child)
            Next
        End If

        If entity.tblTeacherPayClaims IsNot Nothing Then
            For Each child In entity.tblTeacherPayClaims
                visitor.Visit(child)
            Next
        End If

        If entity.tblUser IsNot Nothing Then
            visitor.Visit(entity.tblUser)
        End If

        ' Publish errors are the last block, so every other navigation of the contact has already
        ' been handed to the visitor before these arrive.
        If entity.tblPublishErrors IsNot Nothing Then
            For Each child In entity.tblPublishErrors
                visitor.Visit(child)
            Next
        End If

    End Sub

    ''' <summary>
    ''' Visits attachments, then the contact, the recipient contact and the user. When contact and
    ''' recipient are the same object, Visit receives it in two consecutive calls.
    ''' </summary>
    Shared Sub TraversetblContactActivity(entity As tblContactActivity, visitor As EntitiesIterator)

        If entity.tblContactActivityAttachments IsNot Nothing Then
            For Each child In entity.tblContactActivityAttachments
                visitor.Visit(child)
            Next
        End If

        If entity.tblContactByContactID IsNot Nothing Then
            visitor.Visit(entity.tblContactByContactID)
        End If

        If entity.tblContactByRecipient IsNot Nothing Then
            visitor.Visit(entity.tblContactByRecipient)
        End If

        If entity.tblUser IsNot Nothing Then
            visitor.Visit(entity.tblUser)
        End If

    End Sub

    ''' <summary>
    ''' An attachment points to its activity and to a shared attachment, and each of those lists
    ''' attachments in turn. A walk can therefore reach sibling attachments through either side.
    ''' </summary>
    Shared Sub TraversetblContactActivityAttachment(entity As tblContactActivityAttachment, visitor As EntitiesIterator)

        If entity.tblContactActivity IsNot Nothing Then
            visitor.Visit(entity.tblContactActivity)
        End If

        If entity.tblContactActivitySharedAttachment IsNot Nothing Then
            visitor.Visit(entity.tblContactActivitySharedAttachment)
        End If

    End Sub

    ''' <summary>
    ''' The body is empty, so an attachment image leads nowhere further.
    ''' </summary>
    Shared Sub TraversetblContactActivityAttachmentImage(entity As tblContactActivityAttachmentImage, visitor As EntitiesIterator)

    End Sub

    ''' <summary>
    ''' Only the attachment list is followed, and each attachment visits this shared attachment back
    ''' through TraversetblContactActivityAttachment.
    ''' </summary>
    Shared Sub TraversetblContactActivitySharedAttachment(entity As tblContactActivitySharedAttachment, visitor As EntitiesIterator)

        If entity.tblContactActivityAttachments IsNot Nothing Then
            For Each child In entity.tblContactActivityAttachments
                visitor.Visit(child)
            Next
        End If

    End Sub

    ''' <summary>
    ''' Parent is visited before child. If both properties hold the same contact, it is visited
    ''' twice.
    ''' </summary>
    Shared Sub TraversetblContactAssociation(entity As tblContactAssociation, visitor As EntitiesIterator)

        If entity.tblContactByParentContactID IsNot Nothing Then
            visitor.Visit(entity.tblContactByParentContactID)
        End If

        If entity.tblContactByChildContactID IsNot Nothing Then
            visitor.Visit(entity.tblContactByChildContactID)
        End If

    End Sub

    ''' <summary>
    ''' The body is empty, so a category row leads the visitor to no other entity.
    ''' </summary>
    Shared Sub TraversetblContactCategory(entity As tblContactCategory, visitor As EntitiesIterator)

    End Sub

    ''' <summary>
    ''' A document only points back to its contact, and tblContact visits it again through
    ''' tblContactDocuments.
    ''' </summary>
    Shared Sub TraversetblContactDocument(entity As tblContactDocument, visitor As EntitiesIterator)

        If entity.tblContact IsNot Nothing Then
            visitor.Visit(entity.tblContact)
        End If

    End Sub

    ''' <summary>
    ''' A list visits its member rows, and each member visits both this list and its contact in
    ''' TraversetblContactListMember.
    ''' </summary>
    Shared Sub TraversetblContactList(entity As tblContactList, visitor As EntitiesIterator)

        If entity.tblContactListMembers IsNot Nothing Then
            For Each child In entity.tblContactListMembers
                visitor.Visit(child)
            Next
        End If

    End Sub

    ''' <summary>
    ''' List first, then contact. A member whose list is Nothing still yields its contact.
    ''' </summary>
    Shared Sub TraversetblContactListMember(entity As tblContactListMember, visitor As EntitiesIterator)

        If entity.tblContactList IsNot Nothing Then
            visitor.Visit(entity.tblContactList)
        End If

        If entity.tblContact IsNot Nothing Then
            visitor.Visit(entity.tblContact)
        End If

    End Sub

    ''' <summary>
    ''' A publish profile only points back to its contact, the reverse of
    ''' tblContact.tblContactPublishProfiles.
    ''' </summary>
    Shared Sub TraversetblContactPublishProfile(entity As tblContactPublishProfile, visitor As EntitiesIterator)

        If entity.tblContact IsNot Nothing Then
            visitor.Visit(entity.tblContact)
        End If

    End Sub

    ''' <summary>
    ''' A rate visits each detail row, and each detail visits this rate again below.
    ''' </summary>
    Shared Sub TraversetblContractRate(entity As tblContractRate, visitor As EntitiesIterator)

        If entity.tblContractRateDetails IsNot Nothing Then
            For Each child In entity.tblContractRateDetails
                visitor.Visit(child)
            Next
        End If

    End Sub

    ''' <summary>
    ''' Only the parent rate is followed, so a detail leads nowhere else if that reference is
    ''' Nothing.
    ''' </summary>
    Shared Sub TraversetblContractRateDetail(entity As tblContractRateDetail, visitor As EntitiesIterator)

        If entity.tblContractRate IsNot Nothing Then
            visitor.Visit(entity.tblContractRate)
        End If

    End Sub

    ''' <summary>
    ''' A course reaches activity plans only through its modules, because it follows nothing but
    ''' tblCourseModules.
    ''' </summary>
    Shared Sub TraversetblCourse(entity As tblCourse, visitor As EntitiesIterator)

        If entity.tblCourseModules IsNot Nothing Then
            For Each child In entity.tblCourseModules
                visitor.Visit(child)
            Next
        End If

    End Sub

    ''' <summary>
    ''' Plans come first, then the course and the activity rate. A module with two plans and both
    ''' references set yields four Visit calls.
    ''' </summary>
    Shared Sub TraversetblCourseModule(entity As tblCourseModule, visitor As EntitiesIterator)

        If entity.tblActivityPlans IsNot Nothing Then
            For Each child In entity.tblActivityPlans
                visitor.Visit(child)
            Next
        End If

        If entity.tblCourse IsNot Nothing Then
            visitor.Visit(entity.tblCourse)
        End If

        If entity.tblActivityRate IsNot Nothing Then
            visitor.Visit(entity.tblActivityRate)
        End If

    End Sub

    ''' <summary>
    ''' Credits and invoices come before the contact. tblContact visits tblCreditor back as a single
    ''' reference, so contact and creditor reach each other.
    ''' </summary>
    Shared Sub TraversetblCreditor(entity As tblCreditor, visitor As EntitiesIterator)

        If entity.tblCLCredits IsNot Nothing Then
            For Each child In entity.tblCLCredits
                visitor.Visit(child)
            Next
        End If

        If entity.tblCLInvoices IsNot Nothing Then
            For Each child In entity.tblCLInvoices
                visitor.Visit(child)
            Next
        End If

        If entity.tblContact IsNot Nothing Then
            visitor.Visit(entity.tblContact)
        End If

    End Sub

    ''' <summary>
    ''' Three independent collections with no single references. A reason used by no submissions,
    ''' journal lines or credits yields no calls.
    ''' </summary>
    Shared Sub TraversetblCreditReason(entity As tblCreditReason, visitor As EntitiesIterator)

        If entity.tblDLCreditSubmissions IsNot Nothing Then
            For Each child In entity.tblDLCreditSubmissions
                visitor.Visit(child)
            Next
        End If

        If entity.tblJournalLines IsNot Nothing Then
            For Each child In entity.tblJournalLines
                visitor.Visit(child)
            Next
        End If

        If entity.tblDLCredits IsNot Nothing Then
            For Each child In entity.tblDLCredits
                visitor.Visit(child)
            Next
        End If

    End Sub

    ''' <summary>
    ''' Four single references and no collections. A transfer with only its bank set yields one
    ''' Visit call; with all four set, four calls in the order account type, department, VAT code,
    ''' bank.
    ''' </summary>
    Shared Sub TraversetblCreditTransfer(entity As tblCreditTransfer, visitor As EntitiesIterator)

        If entity.tblAccountType IsNot Nothing Then
            visitor.Visit(entity.tblAccountType)
        End If

        If entity.tblDepartment IsNot Nothing Then
            visitor.Visit(entity.tblDepartment)
        End If

        If entity.tblVATCode IsNot Nothing Then
            visitor.Visit(entity.tblVATCode)
        End If

        If entity.tblBank IsNot Nothing Then
            visitor.Visit(entity.tblBank)
        End If

    End Sub

    ''' <summary>
    ''' The only link followed is the user, so a current-user row yields at most one call.
    ''' </summary>
    Shared Sub TraversetblCurrentUser(entity As tblCurrentUser, visitor As EntitiesIterator)

        If entity.tblUser IsNot Nothing Then
            visitor.Visit(entity.tblUser)
        End If

    End Sub

    ''' <summary>
    ''' Follows account type and then bank, the same relative order tblCreditTransfer uses for these
    ''' two references.
    ''' </summary>
    Shared Sub TraversetblDebitTransfer(entity As tblDebitTransfer, visitor As EntitiesIterator)

        If entity.tblAccountType IsNot Nothing Then
            visitor.Visit(entity.tblAccountType)
        End If

        If entity.tblBank IsNot Nothing Then
            visitor.Visit(entity.tblBank)
        End If

    End Sub

End Class
End Namespace
