' Walks one level of an entity's child collections and hands each child to an
' EntitiesChildIterator through its Visit method. Each shared Traverse method takes one entity
' type and checks its child collections in a fixed order. It skips any collection that is Nothing
' and calls visitor.Visit once per item, in enumeration order. Methods for entity types with no
' child collections have empty bodies, so calling them has no effect. Nothing here goes deeper
' than the direct children; any deeper walk depends on what Visit does with each child it
' receives.
Namespace Models

Partial Public Class EntitiesExtensions

  ''' <summary>
  ''' Visits an assessment's children across seven collections, in the order written. A Nothing
  ''' collection is skipped and an empty one produces no calls; neither stops the later collections.
  ''' The entity itself must not be Nothing, because reading its first collection would throw a
  ''' NullReferenceException before any visit happens. The visitor is dereferenced only when a child
  ''' exists, so a Nothing visitor fails on the first child, not on entry.
  ''' </summary>
  Public Shared Sub TraversetblAssessment(entity As tblAssessment, visitor As EntitiesChildIterator)
    ' Each collection is enumerated with For Each, so Visit should not add to or remove from the
    ' collection being walked. The common .NET collection types throw InvalidOperationException
    ' when changed during enumeration.
    If entity.tblDiaryPupils IsNot Nothing Then
      For Each Child In entity.tblDiaryPupils
        visitor.Visit(Child)
      Next
    End If
    If entity.tblPupilApplications IsNot Nothing Then
      For Each Child In entity.tblPupilApplications
        visitor.Visit(Child)
      Next
    End If
    If entity.tblPupilProvisions IsNot Nothing Then
      For Each Child In entity.tblPupilProvisions
        visitor.Visit(Child)
      Next
    End If
    ' The From and To collections are enumerated separately. A record present in both is passed to
    ' Visit twice, once per collection, with the From side first.
    If entity.tblTeacherActivityByFromAssessment IsNot Nothing Then
      For Each Child In entity.tblTeacherActivityByFromAssessment
        visitor.Visit(Child)
      Next
    End If
    If entity.tblTeacherActivityByToAssessment IsNot Nothing Then
      For Each Child In entity.tblTeacherActivityByToAssessment
        visitor.Visit(Child)
      Next
    End If
    If entity.tblPupilWaitingLists IsNot Nothing Then
      For Each Child In entity.tblPupilWaitingLists
        visitor.Visit(Child)
      Next
    End If
    If entity.tblOnlineApplicationLines IsNot Nothing Then
      For Each Child In entity.tblOnlineApplicationLines
        visitor.Visit(Child)
      Next
    End If
  End Sub

  ''' <summary>
  ''' Empty body: neither argument is read, so this returns at once even when entity or visitor is
  ''' Nothing, and the visitor sees no children for an asset.
  ''' </summary>
  Public Shared Sub TraversetblAsset(entity As tblAsset, visitor As EntitiesChildIterator)
  End Sub

  ''' <summary>
  ''' An audit entry has a single child collection, and its details are visited in enumeration
  ''' order. The detail method below does nothing further with them.
  ''' </summary>
  Public Shared Sub TraversetblAuditEntry(entity As tblAuditEntry, visitor As EntitiesChildIterator)
    If entity.tblAuditEntryDetails IsNot Nothing Then
      For Each Child In entity.tblAuditEntryDetails
        visitor.Visit(Child)
      Next
    End If
  End Sub

  ''' <summary>
  ''' Empty body, so the walk ends at the detail level.
  ''' </summary>
  Public Shared Sub TraversetblAuditEntryDetail(entity As tblAuditEntryDetail, visitor As EntitiesChildIterator)
  End Sub

  ''' <summary>
  ''' Visits nine bank collections in the order written. For example, a bank with two cheques,
  ''' tblPayslips set to Nothing and every other collection empty produces exactly two Visit calls,
  ''' both for the cheques.
  ''' </summary>
  Public Shared Sub TraversetblBank(entity As tblBank, visitor As EntitiesChildIterator)
    If entity.tblBankCharges IsNot Nothing Then
      For Each Child In entity.tblBankCharges
        visitor.Visit(Child)
      Next
    End If
    If entity.tblCheques IsNot Nothing Then
      For Each Child In entity.tblCheques
        visitor.Visit(Child)
      Next
    End If
    If entity.tblCreditTransfers IsNot Nothing Then
      For Each Child In entity.tblCreditTransfers
        visitor.Visit(Child)
      Next
    End If
    If entity.tblDebitTransfers IsNot Nothing Then
      For Each Child In entity.tblDebitTransfers
        visitor.Visit(Child)
      Next
    End If
    If entity.tblInterestPaids IsNot Nothing Then
      For Each Child In entity.tblInterestPaids
        visitor.Visit(Child)
      Next
    End If
    If entity.tblInterestReceiveds IsNot Nothing Then
      For Each Child In entity.tblInterestReceiveds
        visitor.Visit(Child)
      Next
    End If
    If entity.tblPayslips IsNot Nothing Then
      For Each Child In entity.tblPayslips
        visitor.Visit(Child)
      Next
    End If
    If entity.tblReturnedReceipts IsNot Nothing Then
      For Each Child In entity.tblReturnedReceipts
        visitor.Visit(Child)
      Next
    End If
    ' tblParameterFinances is also walked by TraversetblBillingType. A parameter-finance record
    ' linked to both a bank and a billing type therefore reaches the visitor once from each
    ' parent, and this method does nothing to suppress the repeat.
    If entity.tblParameterFinances IsNot Nothing Then
      For Each Child In entity.tblParameterFinances
        visitor.Visit(Child)
      Next
    End If
  End Sub

  ''' <summary>
  ''' Empty body; bank charges contribute no further children.
  ''' </summary>
  Public Shared Sub TraversetblBankCharge(entity As tblBankCharge, visitor As EntitiesChildIterator)
  End Sub

  ''' <summary>
  ''' Billing periods have thirteen child collections, visited top to bottom. The relative order
  ''' matters whenever the visitor's result depends on which kind of child arrives first.
  ''' </summary>
  Public Shared Sub TraversetblBillingPeriod(entity As tblBillingPeriod, visitor As EntitiesChildIterator)
    If entity.tblActivityRateRuleResults IsNot Nothing Then
      For Each Child In entity.tblActivityRateRuleResults
        visitor.Visit(Child)
      Next
    End If
    If entity.tblDLCreditSubmissions IsNot Nothing Then
      For Each Child In entity.tblDLCreditSubmissions
        visitor.Visit(Child)
      Next
    End If
    If entity.tblDLInvoices IsNot Nothing Then
      For Each Child In entity.tblDLInvoices
        visitor.Visit(Child)
      Next
    End If
    If entity.tblGroupMemberBillingPeriods IsNot Nothing Then
      For Each Child In entity.tblGroupMemberBillingPeriods
        visitor.Visit(Child)
      Next
    End If
    If entity.tblInternalBillings IsNot Nothing Then
      For Each Child In entity.tblInternalBillings
        visitor.Visit(Child)
      Next
    End If
    If entity.tblJournalLines IsNot Nothing Then
      For Each Child In entity.tblJournalLines
        visitor.Visit(Child)
      Next
    End If
    If entity.tblResourceHireLoanBillingPeriods IsNot Nothing Then
      For Each Child In entity.tblResourceHireLoanBillingPeriods
        visitor.Visit(Child)
      Next
    End If
    If entity.tblSchoolBillings IsNot Nothing Then
      For Each Child In entity.tblSchoolBillings
        visitor.Visit(Child)
      Next
    End If
    If entity.tblSubscriptionApplications IsNot Nothing Then
      For Each Child In entity.tblSubscriptionApplications
        visitor.Visit(Child)
      Next
    End If
    If entity.tblSubscriptionMemberBillingPeriods IsNot Nothing Then
      For Each Child In entity.tblSubscriptionMemberBillingPeriods
        visitor.Visit(Child)
      Next
    End If
    If entity.tblPupilBillingPeriods IsNot Nothing Then
      For Each Child In entity.tblPupilBillingPeriods
        visitor.Visit(Child)
      Next
    End If
    If entity.tblDLCredits IsNot Nothing Then
      For Each Child In entity.tblDLCredits
        visitor.Visit(Child)
      Next
    End If
    If entity.tblDebtorBillingAdjustments IsNot Nothing Then
      For Each Child In entity.tblDebtorBillingAdjustments
        visitor.Visit(Child)
      Next
    End If
  End Sub

  ''' <summary>
  ''' The widest method here, with twenty-one collections. Because the null checks are independent,
  ''' a Nothing collection partway through, say tblPayslipLines, is skipped and the walk continues
  ''' with tblProspectus.
  ''' </summary>
  Public Shared Sub TraversetblBillingType(entity As tblBillingType, visitor As EntitiesChildIterator)
    If entity.tblActivityPlans IsNot Nothing Then
      For Each Child In entity.tblActivityPlans
        visitor.Visit(Child)
      Next
    End If
    ' The billing periods handed to Visit here have their own thirteen collections in
    ' TraversetblBillingPeriod. If Visit forwards each child to its Traverse method, one call on a
    ' billing type fans out into those collections for every period.
    If entity.tblBillingPeriods IsNot Nothing Then
      For Each Child In entity.tblBillingPeriods
        visitor.Visit(Child)
      Next
    End If
    If entity.tblDebtorsLetters IsNot Nothing Then
      For Each Child In entity.tblDebtorsLetters
        visitor.Visit(Child)
      Next
    End If
    If entity.tblDiaryEventActivities IsNot Nothing Then
      For Each Child In entity.tblDiaryEventActivities
        visitor.Visit(Child)
      Next
    End If
    If entity.tblGroupMembers IsNot Nothing Then
      For Each Child In entity.tblGroupMembers
        visitor.Visit(Child)
      Next
    End If
    If entity.tblLiveProspectusActivities IsNot Nothing Then
      For Each Child In entity.tblLiveProspectusActivities
        visitor.Visit(Child)
      Next
    End If
    If entity.tblOnlineTuitions IsNot Nothing Then
      For Each Child In entity.tblOnlineTuitions
        visitor.Visit(Child)
      Next
    End If
    If entity.tblPayslipLines IsNot Nothing Then
      For Each Child In entity.tblPayslipLines
        visitor.Visit(Child)
      Next
    End If
    If entity.tblProspectus IsNot Nothing Then
      For Each Child In entity.tblProspectus
        visitor.Visit(Child)
      Next
    End If
    If entity.tblPupilTuitions IsNot Nothing Then
      For Each Child In entity.tblPupilTuitions
        visitor.Visit(Child)
      Next
    End If
    If entity.tblPupilTuitionCredits IsNot Nothing Then
      For Each Child In entity.tblPupilTuitionCredits
        visitor.Visit(Child)
      Next
    End If
    If entity.tblResourceApplications IsNot Nothing Then
      For Each Child In entity.tblResourceApplications
        visitor.Visit(Child)
      Next
    End If
    If entity.tblResourceHireLoans IsNot Nothing Then
      For Each Child In entity.tblResourceHireLoans
        visitor.Visit(Child)
      Next
    End If
    If entity.tblSubscriptions IsNot Nothing Then
      For Each Child In entity.tblSubscriptions
        visitor.Visit(Child)
      Next
    End If
    If entity.tblParameterEvents IsNot Nothing Then
      For Each Child In entity.tblParameterEvents
        visitor.Visit(Child)
      Next
    End If
    ' Centres are visited as children here, but TraversetblCentre has an empty body, so no
    ' children of a centre are visited.
    If entity.tblCentres IsNot Nothing Then
      For Each Child In entity.tblCentres
        visitor.Visit(Child)
      Next
    End If
    If entity.tblGroups IsNot Nothing Then
      For Each Child In entity.tblGroups
        visitor.Visit(Child)
      Next
    End If
    If entity.tblParameterFinances IsNot Nothing Then
      For Each Child In entity.tblParameterFinances
        visitor.Visit(Child)
      Next
    End If
    If entity.tblGroupWaitingLists IsNot Nothing Then
      For Each Child In entity.tblGroupWaitingLists
        visitor.Visit(Child)
      Next
    End If
    If entity.tblPupilWaitingLists IsNot Nothing Then
      For Each Child In entity.tblPupilWaitingLists
        visitor.Visit(Child)
      Next
    End If
    If entity.tblOnlineApplicationLines IsNot Nothing Then
      For Each Child In entity.tblOnlineApplicationLines
        visitor.Visit(Child)
      Next
    End If
  End Sub

  ''' <summary>
  ''' Business types have one child collection, contacts, visited in enumeration order.
  ''' </summary>
  Public Shared Sub TraversetblBusinessType(entity As tblBusinessType, visitor As EntitiesChildIterator)
    If entity.tblContacts IsNot Nothing Then
      For Each Child In entity.tblContacts
        visitor.Visit(Child)
      Next
    End If
  End Sub

  Public Shared Sub TraversetblCalendarExcludeDate(entity As tblCalendarExcludeDate, visitor As EntitiesChildIterator)
  End Sub

  ''' <summary>
  ''' Cash has two child collections, and paid items are visited before received ones. Both child
  ''' types have empty Traverse methods, so nothing below them is reached.
  ''' </summary>
  Public Shared Sub TraversetblCash(entity As tblCash, visitor As EntitiesChildIterator)
    If entity.tblCashPaids IsNot Nothing Then
      For Each Child In entity.tblCashPaids
        visitor.Visit(Child)
      Next
    End If
    If entity.tblCashReceiveds IsNot Nothing Then
      For Each Child In entity.tblCashReceiveds
        visitor.Visit(Child)
      Next
    End If
  End Sub

  Public Shared Sub TraversetblCashPaid(entity As tblCashPaid, visitor As EntitiesChildIterator)
  End Sub

  Public Shared Sub TraversetblCashReceived(entity As tblCashReceived, visitor As EntitiesChildIterator)
  End Sub

  ''' <summary>
  ''' Empty body, so a centre reached from a billing type ends the walk there.
  ''' </summary>
  Public Shared Sub TraversetblCentre(entity As tblCentre, visitor As EntitiesChildIterator)
  End Sub

  Public Shared Sub TraversetblCheque(entity As tblCheque, visitor As EntitiesChildIterator)
  End Sub

  ''' <summary>
  ''' Credits and invoices below follow the same shape: one line collection each. The line methods
  ''' are empty.
  ''' </summary>
  Public Shared Sub TraversetblCLCredit(entity As tblCLCredit, visitor As EntitiesChildIterator)
    If entity.tblCLCreditLines IsNot Nothing Then
      For Each Child In entity.tblCLCreditLines
        visitor.Visit(Child)
      Next
    End If
  End Sub

  Public Shared Sub TraversetblCLCreditLine(entity As tblCLCreditLine, visitor As EntitiesChildIterator)
  End Sub

  Public Shared Sub TraversetblCLInvoice(entity As tblCLInvoice, visitor As EntitiesChildIterator)
    If entity.tblCLInvoiceLines IsNot Nothing Then
      For Each Child In entity.tblCLInvoiceLines
        visitor.Visit(Child)
      Next
    End If
  End Sub

  Public Shared Sub TraversetblCLInvoiceLine(entity As tblCLInvoiceLine, visitor As EntitiesChildIterator)
  End Sub

  ''' <summary>
  ''' Coach routes and coach route stops share tblGroupMembers, tblPupilApplications and
  ''' tblPupilTuitions. Routes visit tblCoachRouteStops first, where stops start with
  ''' tblDiaryPupils.
  ''' </summary>
  Public Shared Sub TraversetblCoachRoute(entity As tblCoachRoute, visitor As EntitiesChildIterator)
    If entity.tblCoachRouteStops IsNot Nothing Then
      For Each Child In entity.tblCoachRouteStops
        visitor.Visit(Child)
      Next
    End If
    ' tblGroupMembers is also walked by TraversetblBillingType and TraversetblCoachRouteStop. One
    ' member linked to a billing type, a route and a stop can therefore reach Visit three times
    ' across those parents.
    If entity.tblGroupMembers IsNot Nothing Then
      For Each Child In entity.tblGroupMembers
        visitor.Visit(Child)
      Next
    End If
    If entity.tblPupilApplications IsNot Nothing Then
      For Each Child In entity.tblPupilApplications
        visitor.Visit(Child)
      Next
    End If
    If entity.tblPupilTuitions IsNot Nothing Then
      For Each Child In entity.tblPupilTuitions
        visitor.Visit(Child)
      Next
    End If
  End Sub

  ''' <summary>
  ''' Example: a stop with one diary pupil, three group members and Nothing in the other two
  ''' collections gives four Visit calls. The diary pupil comes first, then the members in
  ''' enumeration order.
  ''' </summary>
  Public Shared Sub TraversetblCoachRouteStop(entity As tblCoachRouteStop, visitor As EntitiesChildIterator)
    If entity.tblDiaryPupils IsNot Nothing Then
      For Each Child In entity.tblDiaryPupils
        visitor.Visit(Child)
      Next
    End If
    If entity.tblGroupMembers IsNot Nothing Then
      For Each Child In entity.tblGroupMembers
        visitor.Visit(Child)
      Next
    End If
    If entity.tblPupilApplications IsNot Nothing Then
      For Each Child In entity.tblPupilApplications
        visitor.Visit(Child)
      Next
    End If
    If entity.tblPupilTuitions IsNot Nothing Then
      For Each Child In entity.tblPupilTuitions
        visitor.Visit(Child)
      Next
    End If
  End Sub

  ''' <summary>
  ''' Meetings are visited before members. Meetings have their attendees walked by
  ''' TraversetblCommitteeMeeting, while TraversetblCommitteeMember has an empty body.
  ''' </summary>
  Public Shared Sub TraversetblCommittee(entity As tblCommittee, visitor As EntitiesChildIterator)
    If entity.tblCommitteeMeetings IsNot Nothing Then
      For Each Child In entity.tblCommitteeMeetings
        visitor.Visit(Child)
      Next
    End If
    ' Members also come from TraversetblCommitteeMemberType. A member reached through both its
    ' committee and its member type is passed to Visit once per parent.
    If entity.tblCommitteeMembers IsNot Nothing Then
      For Each Child In entity.tblCommitteeMembers
        visitor.Visit(Child)
      Next
    End If
  End Sub

  ''' <summary>
  ''' A meeting's single child collection is its attendees, whose own Traverse method is empty.
  ''' </summary>
  Public Shared Sub TraversetblCommitteeMeeting(entity As tblCommitteeMeeting, visitor As EntitiesChildIterator)
    If entity.tblCommitteeMeetingAttendees IsNot Nothing Then
      For Each Child In entity.tblCommitteeMeetingAttendees
        visitor.Visit(Child)
      Next
    End If
  End Sub

  Public Shared Sub TraversetblCommitteeMeetingAttendee(entity As tblCommitteeMeetingAttendee, visitor As EntitiesChildIterator)
  End Sub

  Public Shared Sub TraversetblCommitteeMember(entity As tblCommitteeMember, visitor As EntitiesChildIterator)
  End Sub

  Public Shared Sub TraversetblCommitteeMemberType(entity As tblCommitteeMemberType, visitor As EntitiesChildIterator)
    If entity.tblCommitteeMembers IsNot Nothing Then
      For Each Child In entity.tblCommitteeMembers
        visitor.Visit(Child)
      Next
    End If
  End Sub

  ''' <summary>
  ''' Empty body, like the other childless types; calling it with any arguments, including Nothing,
  ''' returns without effect.
  ''' </summary>
  Public Shared Sub TraversetblConfiguration(entity As tblConfiguration, visitor As EntitiesChildIterator)
  End Sub

End Class

End Namespace
