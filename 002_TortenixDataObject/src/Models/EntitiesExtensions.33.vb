' Walks one level of each entity type's child collections and hands every child it finds to an
' EntitiesChildIterator through its Visit method. Each Traverse method takes a parent entity and a
' visitor. It checks each child collection property for Nothing and loops over the non-null ones
' in the fixed order written, so the visitor sees children grouped by collection. The methods do
' not call each other and never go below the immediate children, so any deeper walk depends on
' what the visitor does with each child. The shared methods keep no state, so any tracking of rows
' already seen belongs to the visitor.
Namespace Models
Partial Public Class EntitiesExtensions

	''' <summary>
	''' Visits a funding row's children across seventeen collections, in the order written. For
	''' example, with two tblCentres, one tblPupils and every other collection Nothing, Visit runs
	''' three times, with both centres before the pupil. An entity of Nothing throws
	''' NullReferenceException at the first property read, and an empty collection adds no calls.
	''' </summary>
	Public Shared Sub TraversetblFunding(entity As tblFunding, visitor As EntitiesChildIterator)
		' A collection that is Nothing is skipped rather than treated as an error. Every loop in
		' the class has this same guard, so one unset navigation property never stops the later
		' collections from being visited.
		If entity.tblActivityRateCharges IsNot Nothing Then
			For Each child As tblActivityRateCharge In entity.tblActivityRateCharges
				visitor.Visit(child)
			Next
		End If
		If entity.tblDLCreditLines IsNot Nothing Then
			For Each child As tblDLCreditLine In entity.tblDLCreditLines
				visitor.Visit(child)
			Next
		End If
		If entity.tblDLCreditLineSubmissions IsNot Nothing Then
			For Each child As tblDLCreditLineSubmission In entity.tblDLCreditLineSubmissions
				visitor.Visit(child)
			Next
		End If
		If entity.tblGroupMemberBillingPeriods IsNot Nothing Then
			For Each child As tblGroupMemberBillingPeriod In entity.tblGroupMemberBillingPeriods
				visitor.Visit(child)
			Next
		End If
		If entity.tblOnlineTuitionLines IsNot Nothing Then
			For Each child As tblOnlineTuitionLine In entity.tblOnlineTuitionLines
				visitor.Visit(child)
			Next
		End If
		If entity.tblPupilTuitionCredits IsNot Nothing Then
			For Each child As tblPupilTuitionCredit In entity.tblPupilTuitionCredits
				visitor.Visit(child)
			Next
		End If
		If entity.tblResourceApplications IsNot Nothing Then
			For Each child As tblResourceApplication In entity.tblResourceApplications
				visitor.Visit(child)
			Next
		End If
		If entity.tblResourceHireLoanBillingPeriods IsNot Nothing Then
			For Each child As tblResourceHireLoanBillingPeriod In entity.tblResourceHireLoanBillingPeriods
				visitor.Visit(child)
			Next
		End If
		If entity.tblSubscriptionApplications IsNot Nothing Then
			For Each child As tblSubscriptionApplication In entity.tblSubscriptionApplications
				visitor.Visit(child)
			Next
		End If
		If entity.tblSubscriptionMemberBillingPeriods IsNot Nothing Then
			For Each child As tblSubscriptionMemberBillingPeriod In entity.tblSubscriptionMemberBillingPeriods
				visitor.Visit(child)
			Next
		End If
		If entity.tblCentres IsNot Nothing Then
			For Each child As tblCentre In entity.tblCentres
				visitor.Visit(child)
			Next
		End If
		If entity.tblGroups IsNot Nothing Then
			For Each child As tblGroup In entity.tblGroups
				visitor.Visit(child)
			Next
		End If
		If entity.tblSchools IsNot Nothing Then
			For Each child As tblSchool In entity.tblSchools
				visitor.Visit(child)
			Next
		End If
		If entity.tblPupilBillingPeriods IsNot Nothing Then
			For Each child As tblPupilBillingPeriod In entity.tblPupilBillingPeriods
				visitor.Visit(child)
			Next
		End If
		If entity.tblPupils IsNot Nothing Then
			For Each child As tblPupil In entity.tblPupils
				visitor.Visit(child)
			Next
		End If
		If entity.tblDebtorBillingAdjustments IsNot Nothing Then
			For Each child As tblDebtorBillingAdjustment In entity.tblDebtorBillingAdjustments
				visitor.Visit(child)
			Next
		End If
		If entity.tblDLInvoiceLines IsNot Nothing Then
			For Each child As tblDLInvoiceLine In entity.tblDLInvoiceLines
				visitor.Visit(child)
			Next
		End If
	End Sub

	''' <summary>
	''' Only tblGroups is walked, so the visitor gets one call per group: three groups give three
	''' Visit calls, and Nothing gives none.
	''' </summary>
	Public Shared Sub TraversetblGenre(entity As tblGenre, visitor As EntitiesChildIterator)
		If entity.tblGroups IsNot Nothing Then
			For Each child As tblGroup In entity.tblGroups
				visitor.Visit(child)
			Next
		End If
	End Sub

	''' <summary>
	''' The body is empty, so no children reach the visitor. Because the entity is never read, even
	''' a Nothing entity returns without error.
	''' </summary>
	Public Shared Sub TraversetblGovApplication(entity As tblGovApplication, visitor As EntitiesChildIterator)
	End Sub

	''' <summary>
	''' Passes each appointment-position link to the visitor. The same tblGovApptPosition type is
	''' also walked from TraversetblGovPosition, so a visitor handed both parents sees a link once
	''' from each side.
	''' </summary>
	Public Shared Sub TraversetblGovAppointment(entity As tblGovAppointment, visitor As EntitiesChildIterator)
		If entity.tblGovApptPositions IsNot Nothing Then
			For Each child As tblGovApptPosition In entity.tblGovApptPositions
				visitor.Visit(child)
			Next
		End If
	End Sub

	''' <summary>
	''' A leaf in this walk: the call returns at once without touching the entity or the visitor.
	''' </summary>
	Public Shared Sub TraversetblGovApptPosition(entity As tblGovApptPosition, visitor As EntitiesChildIterator)
	End Sub

	Public Shared Sub TraversetblGovComposition(entity As tblGovComposition, visitor As EntitiesChildIterator)
	End Sub

	Public Shared Sub TraversetblGovDisclosureDoc(entity As tblGovDisclosureDoc, visitor As EntitiesChildIterator)
	End Sub

	''' <summary>
	''' Walks the documents of a given type. TraversetblGovernor also walks tblGovDisclosureDocs, so
	''' one document can reach the visitor from either parent.
	''' </summary>
	Public Shared Sub TraversetblGovDisclosureDocType(entity As tblGovDisclosureDocType, visitor As EntitiesChildIterator)
		If entity.tblGovDisclosureDocs IsNot Nothing Then
			For Each child As tblGovDisclosureDoc In entity.tblGovDisclosureDocs
				visitor.Visit(child)
			Next
		End If
	End Sub

	''' <summary>
	''' Visits four collections in order: appointments, disclosure documents, meeting attendees,
	''' then applications. A visitor that needs appointments before applications relies on this
	''' order.
	''' </summary>
	Public Shared Sub TraversetblGovernor(entity As tblGovernor, visitor As EntitiesChildIterator)
		If entity.tblGovAppointments IsNot Nothing Then
			For Each child As tblGovAppointment In entity.tblGovAppointments
				visitor.Visit(child)
			Next
		End If
		If entity.tblGovDisclosureDocs IsNot Nothing Then
			For Each child As tblGovDisclosureDoc In entity.tblGovDisclosureDocs
				visitor.Visit(child)
			Next
		End If
		If entity.tblGovMeetingAttendees IsNot Nothing Then
			For Each child As tblGovMeetingAttendee In entity.tblGovMeetingAttendees
				visitor.Visit(child)
			Next
		End If
		If entity.tblGovApplications IsNot Nothing Then
			For Each child As tblGovApplication In entity.tblGovApplications
				visitor.Visit(child)
			Next
		End If
	End Sub

	''' <summary>
	''' The child type is the same as in the tblGovAppointments loops of TraversetblGovernor and
	''' TraversetblGovType, so one appointment may be visited under a governor, a finish reason and
	''' a type.
	''' </summary>
	Public Shared Sub TraversetblGovFinishReason(entity As tblGovFinishReason, visitor As EntitiesChildIterator)
		If entity.tblGovAppointments IsNot Nothing Then
			For Each child As tblGovAppointment In entity.tblGovAppointments
				visitor.Visit(child)
			Next
		End If
	End Sub

	''' <summary>
	''' Attendees here are the same type visited from TraversetblGovernor, and this class does not
	''' remove duplicates.
	''' </summary>
	Public Shared Sub TraversetblGovMeeting(entity As tblGovMeeting, visitor As EntitiesChildIterator)
		If entity.tblGovMeetingAttendees IsNot Nothing Then
			For Each child As tblGovMeetingAttendee In entity.tblGovMeetingAttendees
				visitor.Visit(child)
			Next
		End If
	End Sub

	''' <summary>
	''' No children to walk for an attendee row.
	''' </summary>
	Public Shared Sub TraversetblGovMeetingAttendee(entity As tblGovMeetingAttendee, visitor As EntitiesChildIterator)
	End Sub

	Public Shared Sub TraversetblGovPosComposition(entity As tblGovPosComposition, visitor As EntitiesChildIterator)
	End Sub

	''' <summary>
	''' Position links come first, then position compositions. Each collection is checked for
	''' Nothing on its own, so one missing collection does not skip the other.
	''' </summary>
	Public Shared Sub TraversetblGovPosition(entity As tblGovPosition, visitor As EntitiesChildIterator)
		If entity.tblGovApptPositions IsNot Nothing Then
			For Each child As tblGovApptPosition In entity.tblGovApptPositions
				visitor.Visit(child)
			Next
		End If
		If entity.tblGovPosCompositions IsNot Nothing Then
			For Each child As tblGovPosComposition In entity.tblGovPosCompositions
				visitor.Visit(child)
			Next
		End If
	End Sub

	''' <summary>
	''' For a given type, compositions are visited before appointments.
	''' </summary>
	Public Shared Sub TraversetblGovType(entity As tblGovType, visitor As EntitiesChildIterator)
		If entity.tblGovCompositions IsNot Nothing Then
			For Each child As tblGovComposition In entity.tblGovCompositions
				visitor.Visit(child)
			Next
		End If
		If entity.tblGovAppointments IsNot Nothing Then
			For Each child As tblGovAppointment In entity.tblGovAppointments
				visitor.Visit(child)
			Next
		End If
	End Sub

	''' <summary>
	''' A group's activity plans, members and waiting lists are visited directly. Members are not
	''' expanded here, so their billing periods are not reached by this method.
	''' </summary>
	Public Shared Sub TraversetblGroup(entity As tblGroup, visitor As EntitiesChildIterator)
		If entity.tblActivityPlans IsNot Nothing Then
			For Each child As tblActivityPlan In entity.tblActivityPlans
				visitor.Visit(child)
			Next
		End If
		If entity.tblGroupMembers IsNot Nothing Then
			For Each child As tblGroupMember In entity.tblGroupMembers
				visitor.Visit(child)
			Next
		End If
		If entity.tblGroupWaitingLists IsNot Nothing Then
			For Each child As tblGroupWaitingList In entity.tblGroupWaitingLists
				visitor.Visit(child)
			Next
		End If
	End Sub

	Public Shared Sub TraversetblGroupMember(entity As tblGroupMember, visitor As EntitiesChildIterator)
		If entity.tblGroupMemberBillingPeriods IsNot Nothing Then
			For Each child As tblGroupMemberBillingPeriod In entity.tblGroupMemberBillingPeriods
				visitor.Visit(child)
			Next
		End If
		' Waiting lists can be reached from both the group and the member. A waiting list linked
		' to both gets one Visit from each parent's traversal.
		If entity.tblGroupWaitingLists IsNot Nothing Then
			For Each child As tblGroupWaitingList In entity.tblGroupWaitingLists
				visitor.Visit(child)
			Next
		End If
	End Sub

	''' <summary>
	''' Group member billing periods have no children to walk.
	''' </summary>
	Public Shared Sub TraversetblGroupMemberBillingPeriod(entity As tblGroupMemberBillingPeriod, visitor As EntitiesChildIterator)
	End Sub

	Public Shared Sub TraversetblGroupWaitingList(entity As tblGroupWaitingList, visitor As EntitiesChildIterator)
	End Sub

	Public Shared Sub TraversetblInterestPaid(entity As tblInterestPaid, visitor As EntitiesChildIterator)
	End Sub

	Public Shared Sub TraversetblInterestReceived(entity As tblInterestReceived, visitor As EntitiesChildIterator)
	End Sub

	''' <summary>
	''' Billing lines, school billings and pupil billing periods are visited in that order.
	''' tblPupilBillingPeriods is also walked from TraversetblFunding.
	''' </summary>
	Public Shared Sub TraversetblInternalBilling(entity As tblInternalBilling, visitor As EntitiesChildIterator)
		If entity.tblInternalBillingLines IsNot Nothing Then
			For Each child As tblInternalBillingLine In entity.tblInternalBillingLines
				visitor.Visit(child)
			Next
		End If
		If entity.tblSchoolBillings IsNot Nothing Then
			For Each child As tblSchoolBilling In entity.tblSchoolBillings
				visitor.Visit(child)
			Next
		End If
		If entity.tblPupilBillingPeriods IsNot Nothing Then
			For Each child As tblPupilBillingPeriod In entity.tblPupilBillingPeriods
				visitor.Visit(child)
			Next
		End If
	End Sub

	''' <summary>
	''' Internal billing lines and invalid log-in rows have nothing to walk.
	''' </summary>
	Public Shared Sub TraversetblInternalBillingLine(entity As tblInternalBillingLine, visitor As EntitiesChildIterator)
	End Sub

	Public Shared Sub TraversetblInvalidLogIn(entity As tblInvalidLogIn, visitor As EntitiesChildIterator)
	End Sub

	''' <summary>
	''' Visits six collections linked to an invoice set, with credits last. If every collection is
	''' Nothing or empty, the visitor is never called.
	''' </summary>
	Public Shared Sub TraversetblInvoiceSet(entity As tblInvoiceSet, visitor As EntitiesChildIterator)
		If entity.tblDLCreditSubmissions IsNot Nothing Then
			For Each child As tblDLCreditSubmission In entity.tblDLCreditSubmissions
				visitor.Visit(child)
			Next
		End If
		If entity.tblDLInvoices IsNot Nothing Then
			For Each child As tblDLInvoice In entity.tblDLInvoices
				visitor.Visit(child)
			Next
		End If
		If entity.tblJournalLines IsNot Nothing Then
			For Each child As tblJournalLine In entity.tblJournalLines
				visitor.Visit(child)
			Next
		End If
		If entity.tblPayslipLines IsNot Nothing Then
			For Each child As tblPayslipLine In entity.tblPayslipLines
				visitor.Visit(child)
			Next
		End If
		If entity.tblResourceApplications IsNot Nothing Then
			For Each child As tblResourceApplication In entity.tblResourceApplications
				visitor.Visit(child)
			Next
		End If
		If entity.tblDLCredits IsNot Nothing Then
			For Each child As tblDLCredit In entity.tblDLCredits
				visitor.Visit(child)
			Next
		End If
	End Sub

	''' <summary>
	''' Contacts are the only children walked for a job role.
	''' </summary>
	Public Shared Sub TraversetblJobRole(entity As tblJobRole, visitor As EntitiesChildIterator)
		If entity.tblContacts IsNot Nothing Then
			For Each child As tblContact In entity.tblContacts
				visitor.Visit(child)
			Next
		End If
	End Sub

	''' <summary>
	''' Journal lines are walked here and also from TraversetblInvoiceSet and TraversetblLedgerCode,
	''' so one line can reach the visitor through three parents.
	''' </summary>
	Public Shared Sub TraversetblJournal(entity As tblJournal, visitor As EntitiesChildIterator)
		If entity.tblJournalLines IsNot Nothing Then
			For Each child As tblJournalLine In entity.tblJournalLines
				visitor.Visit(child)
			Next
		End If
	End Sub

	''' <summary>
	''' A journal line is a leaf in this walk.
	''' </summary>
	Public Shared Sub TraversetblJournalLine(entity As tblJournalLine, visitor As EntitiesChildIterator)
	End Sub

	''' <summary>
	''' Visits four collections in order: group members, pupil paths, pupil tuitions and
	''' subscription members.
	''' </summary>
	Public Shared Sub TraversetblLeaveReason(entity As tblLeaveReason, visitor As EntitiesChildIterator)
		If entity.tblGroupMembers IsNot Nothing Then
			For Each child As tblGroupMember In entity.tblGroupMembers
				visitor.Visit(child)
			Next
		End If
		If entity.tblPupilPaths IsNot Nothing Then
			For Each child As tblPupilPath In entity.tblPupilPaths
				visitor.Visit(child)
			Next
		End If
		If entity.tblPupilTuitions IsNot Nothing Then
			For Each child As tblPupilTuition In entity.tblPupilTuitions
				visitor.Visit(child)
			Next
		End If
		If entity.tblSubscriptionMembers IsNot Nothing Then
			For Each child As tblSubscriptionMember In entity.tblSubscriptionMembers
				visitor.Visit(child)
			Next
		End If
	End Sub

	''' <summary>
	''' Ledger allocations have no children visited.
	''' </summary>
	Public Shared Sub TraversetblLedgerAllocation(entity As tblLedgerAllocation, visitor As EntitiesChildIterator)
	End Sub

	''' <summary>
	''' The widest walk here, with twenty-two collections. A ledger code with no loaded collections
	''' costs twenty-two Nothing checks and no Visit calls.
	''' </summary>
	Public Shared Sub TraversetblLedgerCode(entity As tblLedgerCode, visitor As EntitiesChildIterator)
		If entity.tblActivities IsNot Nothing Then
			For Each child As tblActivity In entity.tblActivities
				visitor.Visit(child)
			Next
		End If
		If entity.tblCoachRoutes IsNot Nothing Then
			For Each child As tblCoachRoute In entity.tblCoachRoutes
				visitor.Visit(child)
			Next
		End If
		If entity.tblDLCreditLines IsNot Nothing Then
			For Each child As tblDLCreditLine In entity.tblDLCreditLines
				visitor.Visit(child)
			Next
		End If
		If entity.tblDLCreditLineSubmissions IsNot Nothing Then
			For Each child As tblDLCreditLineSubmission In entity.tblDLCreditLineSubmissions
				visitor.Visit(child)
			Next
		End If
		If entity.tblInternalBillingLines IsNot Nothing Then
			For Each child As tblInternalBillingLine In entity.tblInternalBillingLines
				visitor.Visit(child)
			Next
		End If
		If entity.tblJournalLines IsNot Nothing Then
			For Each child As tblJournalLine In entity.tblJournalLines
				visitor.Visit(child)
			Next
		End If
		If entity.tblPayslipSubLines IsNot Nothing Then
			For Each child As tblPayslipSubLine In entity.tblPayslipSubLines
				visitor.Visit(child)
			Next
		End If
		If entity.tblProducts IsNot Nothing Then
			For Each child As tblProduct In entity.tblProducts
				visitor.Visit(child)
			Next
		End If
		If entity.tblPupilTuitionCredits IsNot Nothing Then
			For Each child As tblPupilTuitionCredit In entity.tblPupilTuitionCredits
				visitor.Visit(child)
			Next
		End If
		If entity.tblResourceGroups IsNot Nothing Then
			For Each child As tblResourceGroup In entity.tblResourceGroups
				visitor.Visit(child)
			Next
		End If
		If entity.tblSchoolBillings IsNot Nothing Then
			For Each child As tblSchoolBilling In entity.tblSchoolBillings
				visitor.Visit(child)
			Next
		End If
		If entity.tblSubscriptions IsNot Nothing Then
			For Each child As tblSubscription In entity.tblSubscriptions
				visitor.Visit(child)
			Next
		End If
		If entity.tblSubscriptionApplications IsNot Nothing Then
			For Each child As tblSubscriptionApplication In entity.tblSubscriptionApplications
				visitor.Visit(child)
			Next
		End If
		If entity.tblTeacherPayments IsNot Nothing Then
			For Each child As tblTeacherPayment In entity.tblTeacherPayments
				visitor.Visit(child)
			Next
		End If
		If entity.tblActivityRates IsNot Nothing Then
			For Each child As tblActivityRate In entity.tblActivityRates
				visitor.Visit(child)
			Next
		End If
		If entity.tblEvents IsNot Nothing Then
			For Each child As tblEvent In entity.tblEvents
				visitor.Visit(child)
			Next
		End If
		If entity.tblGroups IsNot Nothing Then
			For Each child As tblGroup In entity.tblGroups
				visitor.Visit(child)
			Next
		End If
		' Two separate collections both hold tblParameterFinance rows, each reached through a
		' different ledger code link. A finance row that uses this code through both links is
		' visited twice, once from each loop.
		If entity.tblParameterFinanceByDefaultLedgerCodeForHires IsNot Nothing Then
			For Each child As tblParameterFinance In entity.tblParameterFinanceByDefaultLedgerCodeForHires
				visitor.Visit(child)
			Next
		End If
		If entity.tblParameterFinanceByDDLedgerCodeID IsNot Nothing Then
			For Each child As tblParameterFinance In entity.tblParameterFinanceByDDLedgerCodeID
				visitor.Visit(child)
			Next
		End If
		If entity.tblDebtorBillingAdjustments IsNot Nothing Then
			For Each child As tblDebtorBillingAdjustment In entity.tblDebtorBillingAdjustments
				visitor.Visit(child)
			Next
		End If
		If entity.tblDLInvoiceLines IsNot Nothing Then
			For Each child As tblDLInvoiceLine In entity.tblDLInvoiceLines
				visitor.Visit(child)
			Next
		End If
		' Teacher pay claims are visited last, after the invoice lines.
		If entity.tblTeacherPayClaims IsNot Nothing Then
			For Each child As tblTeacherPayClaim In entity.tblTeacherPayClaims
				visitor.Visit(child)
			Next
		End If
	End Sub

End Class
End Namespace
