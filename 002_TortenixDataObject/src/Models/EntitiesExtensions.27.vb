' Walks an entity's direct relationships and reports each one to an EntitiesIterator, with one
' Shared routine per entity type. Each routine checks a single-valued reference for Nothing and
' passes it to visitor.Visit. It checks a collection for Nothing and passes each of its elements
' in enumeration order. The routines reach only the entity's immediate neighbours and never read
' those neighbours' own references, so any deeper walk depends on what Visit does with each item.
' Several types point back at each other, for example tblSMSLog and tblSMSReply, so a visitor that
' feeds items back into these routines must remember what it has already seen or it will cycle.
Namespace Models
Partial Public Class EntitiesExtensions
  ''' <summary>
  ''' Visits the bank and then the debtor of a returned receipt, skipping either when it is Nothing;
  ''' the receipt itself must not be Nothing, because its properties are read without a check.
  ''' </summary>
  Public Shared Sub TraversetblReturnedReceipt(entity As tblReturnedReceipt, visitor As EntitiesIterator)
    If entity.tblBank IsNot Nothing Then visitor.Visit(entity.tblBank)
    If entity.tblDebtor IsNot Nothing Then visitor.Visit(entity.tblDebtor)
  End Sub

  ''' <summary>
  ''' A schedule yields its diary venues, then its provision, then its teacher contract line
  ''' details; for a schedule with two diary venues, a provision and no line details, Visit runs
  ''' three times in that order.
  ''' </summary>
  Public Shared Sub TraversetblSchedule(entity As tblSchedule, visitor As EntitiesIterator)
    If entity.tblDiaryVenues IsNot Nothing Then
      ' Elements are passed exactly as the collection returns them, with no Nothing test on each
      ' element, so a collection holding a Nothing entry hands Nothing to Visit.
      For Each item In entity.tblDiaryVenues
        visitor.Visit(item)
      Next
    End If

    If entity.tblProvision IsNot Nothing Then visitor.Visit(entity.tblProvision)
    If entity.tblTeacherContractLineDetails IsNot Nothing Then
      For Each item In entity.tblTeacherContractLineDetails
        visitor.Visit(item)
      Next
    End If
  End Sub

  ''' <summary>
  ''' Covers the most links of any routine in this class: lookup references such as tblArea,
  ''' tblDepartment and tblFunding, plus many child collections such as tblGovMeetings,
  ''' tblPupilSchools and tblOfstedInspections. The order is fixed by the statements below, so a
  ''' visitor that relies on sequence sees tblAllocHour first and tblDLInvoiceLines last. Example: a
  ''' school with only tblArea set and two tblPupilSchools produces three Visit calls, the area
  ''' followed by both pupil schools.
  ''' </summary>
  Public Shared Sub TraversetblSchool(entity As tblSchool, visitor As EntitiesIterator)
    If entity.tblAllocHour IsNot Nothing Then visitor.Visit(entity.tblAllocHour)
    If entity.tblArea IsNot Nothing Then visitor.Visit(entity.tblArea)
    If entity.tblDepartment IsNot Nothing Then visitor.Visit(entity.tblDepartment)
    If entity.tblFunding IsNot Nothing Then visitor.Visit(entity.tblFunding)
    If entity.tblGovCompositions IsNot Nothing Then
      For Each item In entity.tblGovCompositions
        visitor.Visit(item)
      Next
    End If

    If entity.tblGovMeetings IsNot Nothing Then
      For Each item In entity.tblGovMeetings
        visitor.Visit(item)
      Next
    End If

    If entity.tblLiveProspectu IsNot Nothing Then visitor.Visit(entity.tblLiveProspectu)
    If entity.tblProvisionType IsNot Nothing Then visitor.Visit(entity.tblProvisionType)
    If entity.tblPupilSchools IsNot Nothing Then
      For Each item In entity.tblPupilSchools
        visitor.Visit(item)
      Next
    End If

    If entity.tblSchoolType IsNot Nothing Then visitor.Visit(entity.tblSchoolType)
    If entity.tblSchoolBillings IsNot Nothing Then
      For Each item In entity.tblSchoolBillings
        visitor.Visit(item)
      Next
    End If

    If entity.tblGovAppointments IsNot Nothing Then
      For Each item In entity.tblGovAppointments
        visitor.Visit(item)
      Next
    End If

    If entity.tblEventGroupBookings IsNot Nothing Then
      For Each item In entity.tblEventGroupBookings
        visitor.Visit(item)
      Next
    End If

    ' The four contact references are visited separately with no comparison between them, so one
    ' contact object held by two of these properties is passed to Visit twice.
    If entity.tblContactBySchoolID IsNot Nothing Then visitor.Visit(entity.tblContactBySchoolID)
    If entity.tblContactByPrimaryContactID IsNot Nothing Then visitor.Visit(entity.tblContactByPrimaryContactID)
    If entity.tblContactBySecondaryContactID IsNot Nothing Then visitor.Visit(entity.tblContactBySecondaryContactID)
    If entity.tblContactByThirdContactID IsNot Nothing Then visitor.Visit(entity.tblContactByThirdContactID)
    ' Two separate application collections are walked one after the other; an application object
    ' present in both is visited once per collection.
    If entity.tblGovApplicationBySchoolID IsNot Nothing Then
      For Each item In entity.tblGovApplicationBySchoolID
        visitor.Visit(item)
      Next
    End If

    If entity.tblGovApplicationByReferredToSchoolID IsNot Nothing Then
      For Each item In entity.tblGovApplicationByReferredToSchoolID
        visitor.Visit(item)
      Next
    End If

    If entity.tblOfstedInspections IsNot Nothing Then
      For Each item In entity.tblOfstedInspections
        visitor.Visit(item)
      Next
    End If

    If entity.tblCommittees IsNot Nothing Then
      For Each item In entity.tblCommittees
        visitor.Visit(item)
      Next
    End If

    If entity.tblGovPosCompositions IsNot Nothing Then
      For Each item In entity.tblGovPosCompositions
        visitor.Visit(item)
      Next
    End If

    If entity.tblOnlineApplicationLines IsNot Nothing Then
      For Each item In entity.tblOnlineApplicationLines
        visitor.Visit(item)
      Next
    End If

    If entity.tblDLInvoiceLines IsNot Nothing Then
      For Each item In entity.tblDLInvoiceLines
        visitor.Visit(item)
      Next
    End If
  End Sub

  ''' <summary>
  ''' A billing row visits its single references only, ending with tblSchool; since
  ''' TraversetblSchool in turn lists tblSchoolBillings, these two routines point at each other.
  ''' </summary>
  Public Shared Sub TraversetblSchoolBilling(entity As tblSchoolBilling, visitor As EntitiesIterator)
    If entity.tblBillingPeriod IsNot Nothing Then visitor.Visit(entity.tblBillingPeriod)
    If entity.tblDLInvoice IsNot Nothing Then visitor.Visit(entity.tblDLInvoice)
    If entity.tblInternalBilling IsNot Nothing Then visitor.Visit(entity.tblInternalBilling)
    If entity.tblLedgerCode IsNot Nothing Then visitor.Visit(entity.tblLedgerCode)
    If entity.tblSchool IsNot Nothing Then visitor.Visit(entity.tblSchool)
  End Sub

  ''' <summary>
  ''' Visits every school of a type and then every application, skipping whichever collection is
  ''' Nothing; an empty collection simply produces no calls.
  ''' </summary>
  Public Shared Sub TraversetblSchoolType(entity As tblSchoolType, visitor As EntitiesIterator)
    If entity.tblSchools IsNot Nothing Then
      For Each item In entity.tblSchools
        visitor.Visit(item)
      Next
    End If

    If entity.tblGovApplications IsNot Nothing Then
      For Each item In entity.tblGovApplications
        visitor.Visit(item)
      Next
    End If

  End Sub

  ''' <summary>
  ''' No relationship of tblShare is traversed here, so this call returns without touching the
  ''' visitor.
  ''' </summary>
  Public Shared Sub TraversetblShare(entity As tblShare, visitor As EntitiesIterator)

  End Sub

  ''' <summary>
  ''' Replies come first, then the contact and the user; a log with three replies, a contact and no
  ''' user yields four Visit calls.
  ''' </summary>
  Public Shared Sub TraversetblSMSLog(entity As tblSMSLog, visitor As EntitiesIterator)
    If entity.tblSMSReplies IsNot Nothing Then
      For Each item In entity.tblSMSReplies
        visitor.Visit(item)
      Next
    End If

    If entity.tblContact IsNot Nothing Then visitor.Visit(entity.tblContact)
    If entity.tblUser IsNot Nothing Then visitor.Visit(entity.tblUser)
  End Sub

  ''' <summary>
  ''' A reply points only back to its parent log, the reverse of the tblSMSReplies loop in the
  ''' routine above.
  ''' </summary>
  Public Shared Sub TraversetblSMSReply(entity As tblSMSReply, visitor As EntitiesIterator)
    If entity.tblSMSLog IsNot Nothing Then visitor.Visit(entity.tblSMSLog)
  End Sub

  ''' <summary>
  ''' Visits the sponsor's three child collections before its debtor; each collection is checked
  ''' independently, so a Nothing in one does not stop the others from being visited.
  ''' </summary>
  Public Shared Sub TraversetblSponsor(entity As tblSponsor, visitor As EntitiesIterator)
    If entity.tblGroupMemberBillingPeriods IsNot Nothing Then
      For Each item In entity.tblGroupMemberBillingPeriods
        visitor.Visit(item)
      Next
    End If

    If entity.tblSubscriptionApplications IsNot Nothing Then
      For Each item In entity.tblSubscriptionApplications
        visitor.Visit(item)
      Next
    End If

    If entity.tblSubscriptionMemberBillingPeriods IsNot Nothing Then
      For Each item In entity.tblSubscriptionMemberBillingPeriods
        visitor.Visit(item)
      Next
    End If

    If entity.tblDebtor IsNot Nothing Then visitor.Visit(entity.tblDebtor)
  End Sub

  ''' <summary>
  ''' A subject reaches only collections, nine of them, and no single references; the order below is
  ''' the order in which Visit sees them.
  ''' </summary>
  Public Shared Sub TraversetblSubject(entity As tblSubject, visitor As EntitiesIterator)
    If entity.tblActivities IsNot Nothing Then
      For Each item In entity.tblActivities
        visitor.Visit(item)
      Next
    End If

    If entity.tblDiaryPupils IsNot Nothing Then
      For Each item In entity.tblDiaryPupils
        visitor.Visit(item)
      Next
    End If

    If entity.tblGroupMembers IsNot Nothing Then
      For Each item In entity.tblGroupMembers
        visitor.Visit(item)
      Next
    End If

    If entity.tblGroupWaitingLists IsNot Nothing Then
      For Each item In entity.tblGroupWaitingLists
        visitor.Visit(item)
      Next
    End If

    If entity.tblLiveProspectusActivities IsNot Nothing Then
      For Each item In entity.tblLiveProspectusActivities
        visitor.Visit(item)
      Next
    End If

    If entity.tblPupilApplications IsNot Nothing Then
      For Each item In entity.tblPupilApplications
        visitor.Visit(item)
      Next
    End If

    If entity.tblPupilProvisions IsNot Nothing Then
      For Each item In entity.tblPupilProvisions
        visitor.Visit(item)
      Next
    End If

    If entity.tblPupilWaitingLists IsNot Nothing Then
      For Each item In entity.tblPupilWaitingLists
        visitor.Visit(item)
      Next
    End If

    If entity.tblOnlineApplicationLines IsNot Nothing Then
      For Each item In entity.tblOnlineApplicationLines
        visitor.Visit(item)
      Next
    End If
  End Sub

  ''' <summary>
  ''' Lookup references come first, then the application and member collections, and tblActivityRate
  ''' last, after both collections.
  ''' </summary>
  Public Shared Sub TraversetblSubscription(entity As tblSubscription, visitor As EntitiesIterator)
    If entity.tblBillingType IsNot Nothing Then visitor.Visit(entity.tblBillingType)
    If entity.tblDepartment IsNot Nothing Then visitor.Visit(entity.tblDepartment)
    If entity.tblLedgerCode IsNot Nothing Then visitor.Visit(entity.tblLedgerCode)
    If entity.tblSubscriptionApplications IsNot Nothing Then
      For Each item In entity.tblSubscriptionApplications
        visitor.Visit(item)
      Next
    End If

    If entity.tblSubscriptionMembers IsNot Nothing Then
      For Each item In entity.tblSubscriptionMembers
        visitor.Visit(item)
      Next
    End If

    If entity.tblActivityRate IsNot Nothing Then visitor.Visit(entity.tblActivityRate)
  End Sub

  ''' <summary>
  ''' Every link of a subscription application is single-valued, so this routine has no loops and
  ''' makes at most fourteen Visit calls, one per non-Nothing reference.
  ''' </summary>
  Public Shared Sub TraversetblSubscriptionApplication(entity As tblSubscriptionApplication, visitor As EntitiesIterator)
    If entity.tblBillingPeriod IsNot Nothing Then visitor.Visit(entity.tblBillingPeriod)
    If entity.tblDepartment IsNot Nothing Then visitor.Visit(entity.tblDepartment)
    ' The invoice and sponsor-invoice references are independent; when both hold the same invoice
    ' object, it is visited twice.
    If entity.tblDLInvoiceByInvoiceTransID IsNot Nothing Then visitor.Visit(entity.tblDLInvoiceByInvoiceTransID)
    If entity.tblDLInvoiceBySponsorInvoiceTransID IsNot Nothing Then visitor.Visit(entity.tblDLInvoiceBySponsorInvoiceTransID)
    If entity.tblFunding IsNot Nothing Then visitor.Visit(entity.tblFunding)
    If entity.tblLedgerCode IsNot Nothing Then visitor.Visit(entity.tblLedgerCode)
    If entity.tblSponsor IsNot Nothing Then visitor.Visit(entity.tblSponsor)
    If entity.tblSubscription IsNot Nothing Then visitor.Visit(entity.tblSubscription)
    If entity.tblSubscriptionMember IsNot Nothing Then visitor.Visit(entity.tblSubscriptionMember)
    If entity.tblActivityRate IsNot Nothing Then visitor.Visit(entity.tblActivityRate)
    If entity.tblPupil IsNot Nothing Then visitor.Visit(entity.tblPupil)
    If entity.tblDebtor IsNot Nothing Then visitor.Visit(entity.tblDebtor)
    ' The two remission references are likewise passed separately, even if they refer to the same
    ' object.
    If entity.tblRemissionByRemissionID IsNot Nothing Then visitor.Visit(entity.tblRemissionByRemissionID)
    If entity.tblRemissionByPayerRemissionID IsNot Nothing Then visitor.Visit(entity.tblRemissionByPayerRemissionID)
  End Sub

  ''' <summary>
  ''' A member visits its leave reason and subscription, then its applications and billing periods,
  ''' then its pupil; because TraversetblSubscription lists tblSubscriptionMembers, a member and its
  ''' subscription each reach the other.
  ''' </summary>
  Public Shared Sub TraversetblSubscriptionMember(entity As tblSubscriptionMember, visitor As EntitiesIterator)
    If entity.tblLeaveReason IsNot Nothing Then visitor.Visit(entity.tblLeaveReason)
    If entity.tblSubscription IsNot Nothing Then visitor.Visit(entity.tblSubscription)
    If entity.tblSubscriptionApplications IsNot Nothing Then
      For Each item In entity.tblSubscriptionApplications
        visitor.Visit(item)
      Next
    End If

    If entity.tblSubscriptionMemberBillingPeriods IsNot Nothing Then
      For Each item In entity.tblSubscriptionMemberBillingPeriods
        visitor.Visit(item)
      Next
    End If

    If entity.tblPupil IsNot Nothing Then visitor.Visit(entity.tblPupil)
  End Sub

  ''' <summary>
  ''' Has only single references, so it makes at most ten Visit calls and never loops; the paired
  ''' invoice and remission properties are visited independently, as in the application routine.
  ''' </summary>
  Public Shared Sub TraversetblSubscriptionMemberBillingPeriod(entity As tblSubscriptionMemberBillingPeriod, visitor As EntitiesIterator)
    If entity.tblBillingPeriod IsNot Nothing Then visitor.Visit(entity.tblBillingPeriod)
    If entity.tblDLInvoiceByInvoiceTransID IsNot Nothing Then visitor.Visit(entity.tblDLInvoiceByInvoiceTransID)
    If entity.tblDLInvoiceBySponsorInvoiceTransID IsNot Nothing Then visitor.Visit(entity.tblDLInvoiceBySponsorInvoiceTransID)
    If entity.tblFunding IsNot Nothing Then visitor.Visit(entity.tblFunding)
    If entity.tblSponsor IsNot Nothing Then visitor.Visit(entity.tblSponsor)
    If entity.tblSubscriptionMember IsNot Nothing Then visitor.Visit(entity.tblSubscriptionMember)
    If entity.tblActivityRate IsNot Nothing Then visitor.Visit(entity.tblActivityRate)
    If entity.tblDebtor IsNot Nothing Then visitor.Visit(entity.tblDebtor)
    If entity.tblRemissionByRemission IsNot Nothing Then visitor.Visit(entity.tblRemissionByRemission)
    If entity.tblRemissionByPayerRemission IsNot Nothing Then visitor.Visit(entity.tblRemissionByPayerRemission)
  End Sub

  ''' <summary>
  ''' Visits six child collections in turn and no single references; a subsidy whose collections are
  ''' all Nothing or empty yields no calls at all.
  ''' </summary>
  Public Shared Sub TraversetblSubsidy(entity As tblSubsidy, visitor As EntitiesIterator)
    If entity.tblDiaryPupils IsNot Nothing Then
      For Each item In entity.tblDiaryPupils
        visitor.Visit(item)
      Next
    End If

    If entity.tblPupilApplications IsNot Nothing Then
      For Each item In entity.tblPupilApplications
        visitor.Visit(item)
      Next
    End If

    If entity.tblPupilTuitions IsNot Nothing Then
      For Each item In entity.tblPupilTuitions
        visitor.Visit(item)
      Next
    End If

    If entity.tblResourceApplications IsNot Nothing Then
      For Each item In entity.tblResourceApplications
        visitor.Visit(item)
      Next
    End If

    If entity.tblPupilWaitingLists IsNot Nothing Then
      For Each item In entity.tblPupilWaitingLists
        visitor.Visit(item)
      Next
    End If

    If entity.tblPupilBillingPeriods IsNot Nothing Then
      For Each item In entity.tblPupilBillingPeriods
        visitor.Visit(item)
      Next
    End If

  End Sub

  ''' <summary>
  ''' Each invoice in tblDLInvoices is visited before the debtor; a summons with two invoices and a
  ''' debtor gives three calls.
  ''' </summary>
  Public Shared Sub TraversetblSummon(entity As tblSummon, visitor As EntitiesIterator)
    If entity.tblDLInvoices IsNot Nothing Then
      For Each item In entity.tblDLInvoices
        visitor.Visit(item)
      Next
    End If

    If entity.tblDebtor IsNot Nothing Then visitor.Visit(entity.tblDebtor)
  End Sub

  ''' <summary>
  ''' Walks the five diary collections of a task result in the order listed; with three diary
  ''' activities and two diary venues, Visit runs five times, activities first.
  ''' </summary>
  Public Shared Sub TraversetblTaskResult(entity As tblTaskResult, visitor As EntitiesIterator)
    If entity.tblDiaryActivities IsNot Nothing Then
      For Each item In entity.tblDiaryActivities
        visitor.Visit(item)
      Next
    End If

    If entity.tblDiaryTeachers IsNot Nothing Then
      For Each item In entity.tblDiaryTeachers
        visitor.Visit(item)
      Next
    End If

    If entity.tblDiaryTeacherActivities IsNot Nothing Then
      For Each item In entity.tblDiaryTeacherActivities
        visitor.Visit(item)
      Next
    End If

    If entity.tblDiaryUsers IsNot Nothing Then
      For Each item In entity.tblDiaryUsers
        visitor.Visit(item)
      Next
    End If

    If entity.tblDiaryVenues IsNot Nothing Then
      For Each item In entity.tblDiaryVenues
        visitor.Visit(item)
      Next
    End If
  End Sub

End Class
End Namespace
