' Walks one step outward from a single entity. Each Traverse method takes an entity and an
' EntitiesIterator, and passes the related entities it can reach to visitor.Visit: single
' references first or last as listed, and collections element by element. Reference properties and
' collections that are Nothing are skipped, but elements inside a collection are passed on without
' a check. The methods do not call one another and keep no state of their own, so any recursion or
' record of visited entities has to live in the visitor. Many links appear from both ends, such as
' a batch listing its items and each item pointing back to its batch, so a visitor that
' re-traverses what it receives will meet the same entities again.
Namespace Models


Partial Public Class EntitiesExtensions

    ''' <summary>
    ''' Produces one Visit call per item, in the collection's enumeration order. A batch with three
    ''' items gives three calls, and a batch whose collection is empty or Nothing gives none. The
    ''' entity argument itself is never checked, so passing Nothing raises a NullReferenceException
    ''' on the first property read.
    ''' </summary>
    Public Shared Sub TraversetblExternalSyncBatch(entity As tblExternalSyncBatch, visitor As EntitiesIterator)

        ' For Each over a Nothing collection throws, so this guard treats a collection left as
        ' Nothing the same as an empty one.
        If entity.tblExternalSyncBatchItems IsNot Nothing Then
            ' Each element goes to Visit as it stands, with no check for Nothing.
            For Each c In entity.tblExternalSyncBatchItems
                visitor.Visit(c)
            Next
        End If

    End Sub

    ''' <summary>
    ''' This is the reverse side of the link above, where the item hands back its parent batch.
    ''' Walking from batch to item and then item to batch reaches the same batch a second time, and
    ''' nothing in these methods records which entities were already seen.
    ''' </summary>
    Public Shared Sub TraversetblExternalSyncBatchItem(entity As tblExternalSyncBatchItem, visitor As EntitiesIterator)

        If entity.tblExternalSyncBatch IsNot Nothing Then
            visitor.Visit(entity.tblExternalSyncBatch)
        End If

    End Sub

    ''' <summary>
    ''' Passes only the faculty's teachers. A faculty with no teachers, or with the collection left
    ''' as Nothing, makes no calls at all.
    ''' </summary>
    Public Shared Sub TraversetblFaculty(entity As tblFaculty, visitor As EntitiesIterator)

        If entity.tblTeachers IsNot Nothing Then
            For Each c In entity.tblTeachers
                visitor.Visit(c)
            Next
        End If

    End Sub

    ''' <summary>
    ''' Pairs with TraversetblFinancialYear below, and together they form a two-way link. A year
    ''' with 12 periods yields 12 period visits, and each of those periods, if traversed in turn,
    ''' hands the same year back.
    ''' </summary>
    Public Shared Sub TraversetblFinancialPeriod(entity As tblFinancialPeriod, visitor As EntitiesIterator)

        If entity.tblFinancialYear IsNot Nothing Then
            visitor.Visit(entity.tblFinancialYear)
        End If

    End Sub

    ''' <summary>
    ''' Visits the periods in enumeration order. The year itself is not passed to Visit here; only
    ''' its children are.
    ''' </summary>
    Public Shared Sub TraversetblFinancialYear(entity As tblFinancialYear, visitor As EntitiesIterator)

        If entity.tblFinancialPeriods IsNot Nothing Then
            For Each c In entity.tblFinancialPeriods
                visitor.Visit(c)
            Next
        End If

    End Sub

    ''' <summary>
    ''' This is a single-reference traversal, so it makes at most one Visit call, for the user
    ''' attached to the log entry.
    ''' </summary>
    Public Shared Sub TraversetblFunctionLog(entity As tblFunctionLog, visitor As EntitiesIterator)

        If entity.tblUser IsNot Nothing Then
            visitor.Visit(entity.tblUser)
        End If

    End Sub

    ''' <summary>
    ''' Covers seventeen collections and no single references, always in the fixed order written
    ''' below. Any visitor that depends on sequence sees charges first and invoice lines last. For
    ''' example, 2 rate charges, an empty credit-line collection, a Nothing submissions collection
    ''' and 3 groups, with every other collection Nothing, gives 2 + 0 + 0 + 3 = 5 calls.
    ''' </summary>
    Public Shared Sub TraversetblFunding(entity As tblFunding, visitor As EntitiesIterator)

        If entity.tblActivityRateCharges IsNot Nothing Then
            For Each c In entity.tblActivityRateCharges
                visitor.Visit(c)
            Next
        End If

        If entity.tblDLCreditLines IsNot Nothing Then
            For Each c In entity.tblDLCreditLines
                visitor.Visit(c)
            Next
        End If

        If entity.tblDLCreditLineSubmissions IsNot Nothing Then
            For Each c In entity.tblDLCreditLineSubmissions
                visitor.Visit(c)
            Next
        End If

        If entity.tblGroupMemberBillingPeriods IsNot Nothing Then
            For Each c In entity.tblGroupMemberBillingPeriods
                visitor.Visit(c)
            Next
        End If

        If entity.tblOnlineTuitionLines IsNot Nothing Then
            For Each c In entity.tblOnlineTuitionLines
                visitor.Visit(c)
            Next
        End If

        If entity.tblPupilTuitionCredits IsNot Nothing Then
            For Each c In entity.tblPupilTuitionCredits
                visitor.Visit(c)
            Next
        End If

        If entity.tblResourceApplications IsNot Nothing Then
            For Each c In entity.tblResourceApplications
                visitor.Visit(c)
            Next
        End If

        If entity.tblResourceHireLoanBillingPeriods IsNot Nothing Then
            For Each c In entity.tblResourceHireLoanBillingPeriods
                visitor.Visit(c)
            Next
        End If

        If entity.tblSubscriptionApplications IsNot Nothing Then
            For Each c In entity.tblSubscriptionApplications
                visitor.Visit(c)
            Next
        End If

        If entity.tblSubscriptionMemberBillingPeriods IsNot Nothing Then
            For Each c In entity.tblSubscriptionMemberBillingPeriods
                visitor.Visit(c)
            Next
        End If

        If entity.tblCentres IsNot Nothing Then
            For Each c In entity.tblCentres
                visitor.Visit(c)
            Next
        End If

        ' Each group reached here points back to this funding through its own tblFunding
        ' reference, which TraversetblGroup visits.
        If entity.tblGroups IsNot Nothing Then
            For Each c In entity.tblGroups
                visitor.Visit(c)
            Next
        End If

        If entity.tblSchools IsNot Nothing Then
            For Each c In entity.tblSchools
                visitor.Visit(c)
            Next
        End If

        If entity.tblPupilBillingPeriods IsNot Nothing Then
            For Each c In entity.tblPupilBillingPeriods
                visitor.Visit(c)
            Next
        End If

        If entity.tblPupils IsNot Nothing Then
            For Each c In entity.tblPupils
                visitor.Visit(c)
            Next
        End If

        If entity.tblDebtorBillingAdjustments IsNot Nothing Then
            For Each c In entity.tblDebtorBillingAdjustments
                visitor.Visit(c)
            Next
        End If

        If entity.tblDLInvoiceLines IsNot Nothing Then
            For Each c In entity.tblDLInvoiceLines
                visitor.Visit(c)
            Next
        End If

    End Sub

    ''' <summary>
    ''' Passes the genre's groups. TraversetblGroup in turn hands the genre back, so the two form a
    ''' loop.
    ''' </summary>
    Public Shared Sub TraversetblGenre(entity As tblGenre, visitor As EntitiesIterator)

        If entity.tblGroups IsNot Nothing Then
            For Each c In entity.tblGroups
                visitor.Visit(c)
            Next
        End If

    End Sub

    ''' <summary>
    ''' The two school references are checked and visited independently. If both hold the same
    ''' school instance, that school reaches Visit twice, once per property, because nothing here
    ''' compares them.
    ''' </summary>
    Public Shared Sub TraversetblGovApplication(entity As tblGovApplication, visitor As EntitiesIterator)

        If entity.tblGovernor IsNot Nothing Then
            visitor.Visit(entity.tblGovernor)
        End If

        If entity.tblSchoolBySchoolID IsNot Nothing Then
            visitor.Visit(entity.tblSchoolBySchoolID)
        End If

        ' The referred-to school is a separate property from the school above. Either one, both or
        ' neither may be set.
        If entity.tblSchoolByReferredToSchoolID IsNot Nothing Then
            visitor.Visit(entity.tblSchoolByReferredToSchoolID)
        End If

        If entity.tblSchoolType IsNot Nothing Then
            visitor.Visit(entity.tblSchoolType)
        End If

    End Sub

    ''' <summary>
    ''' Mixes three references, one collection and a final reference, in this order: finish reason,
    ''' type, school, positions, then governor. The governor is visited last even though it is a
    ''' single reference.
    ''' </summary>
    Public Shared Sub TraversetblGovAppointment(entity As tblGovAppointment, visitor As EntitiesIterator)

        If entity.tblGovFinishReason IsNot Nothing Then
            visitor.Visit(entity.tblGovFinishReason)
        End If

        If entity.tblGovType IsNot Nothing Then
            visitor.Visit(entity.tblGovType)
        End If

        If entity.tblSchool IsNot Nothing Then
            visitor.Visit(entity.tblSchool)
        End If

        ' Each appointment-position element links back to this appointment through
        ' TraversetblGovApptPosition.
        If entity.tblGovApptPositions IsNot Nothing Then
            For Each c In entity.tblGovApptPositions
                visitor.Visit(c)
            Next
        End If

        If entity.tblGovernor IsNot Nothing Then
            visitor.Visit(entity.tblGovernor)
        End If

    End Sub

    ''' <summary>
    ''' Acts as a link between an appointment and a position and visits both ends, so at most two
    ''' calls are made. From either end the other is reachable in two steps.
    ''' </summary>
    Public Shared Sub TraversetblGovApptPosition(entity As tblGovApptPosition, visitor As EntitiesIterator)

        If entity.tblGovAppointment IsNot Nothing Then
            visitor.Visit(entity.tblGovAppointment)
        End If

        If entity.tblGovPosition IsNot Nothing Then
            visitor.Visit(entity.tblGovPosition)
        End If

    End Sub

    ''' <summary>
    ''' Makes at most two calls, for the governance type and the school. The counterpart on the type
    ''' side is the tblGovCompositions collection in TraversetblGovType.
    ''' </summary>
    Public Shared Sub TraversetblGovComposition(entity As tblGovComposition, visitor As EntitiesIterator)

        If entity.tblGovType IsNot Nothing Then
            visitor.Visit(entity.tblGovType)
        End If

        If entity.tblSchool IsNot Nothing Then
            visitor.Visit(entity.tblSchool)
        End If

    End Sub

    ''' <summary>
    ''' Visits the document's type before its governor. The type in turn lists its documents through
    ''' TraversetblGovDisclosureDocType.
    ''' </summary>
    Public Shared Sub TraversetblGovDisclosureDoc(entity As tblGovDisclosureDoc, visitor As EntitiesIterator)

        If entity.tblGovDisclosureDocType IsNot Nothing Then
            visitor.Visit(entity.tblGovDisclosureDocType)
        End If

        If entity.tblGovernor IsNot Nothing Then
            visitor.Visit(entity.tblGovernor)
        End If

    End Sub

    Public Shared Sub TraversetblGovDisclosureDocType(entity As tblGovDisclosureDocType, visitor As EntitiesIterator)

        If entity.tblGovDisclosureDocs IsNot Nothing Then
            For Each c In entity.tblGovDisclosureDocs
                visitor.Visit(c)
            Next
        End If

    End Sub

    ''' <summary>
    ''' Visits the two single references, contact and ethnic group, before the four collections. A
    ''' governor with one appointment, two documents, no attendances and one application, with both
    ''' references set, gives 2 + 1 + 2 + 0 + 1 = 6 calls.
    ''' </summary>
    Public Shared Sub TraversetblGovernor(entity As tblGovernor, visitor As EntitiesIterator)

        If entity.tblContact IsNot Nothing Then
            visitor.Visit(entity.tblContact)
        End If

        If entity.tblEthnicGroup IsNot Nothing Then
            visitor.Visit(entity.tblEthnicGroup)
        End If

        If entity.tblGovAppointments IsNot Nothing Then
            For Each c In entity.tblGovAppointments
                visitor.Visit(c)
            Next
        End If

        ' Disclosure documents here are the same kind of entity that
        ' TraversetblGovDisclosureDocType enumerates, so one document can be reached from both its
        ' governor and its type.
        If entity.tblGovDisclosureDocs IsNot Nothing Then
            For Each c In entity.tblGovDisclosureDocs
                visitor.Visit(c)
            Next
        End If

        If entity.tblGovMeetingAttendees IsNot Nothing Then
            For Each c In entity.tblGovMeetingAttendees
                visitor.Visit(c)
            Next
        End If

        If entity.tblGovApplications IsNot Nothing Then
            For Each c In entity.tblGovApplications
                visitor.Visit(c)
            Next
        End If

    End Sub

    ''' <summary>
    ''' Passes each appointment that carries this finish reason. A reason used by no appointment
    ''' makes no calls.
    ''' </summary>
    Public Shared Sub TraversetblGovFinishReason(entity As tblGovFinishReason, visitor As EntitiesIterator)

        If entity.tblGovAppointments IsNot Nothing Then
            For Each c In entity.tblGovAppointments
                visitor.Visit(c)
            Next
        End If

    End Sub

    ''' <summary>
    ''' Attendees come before the school. A meeting with four attendees and a school produces five
    ''' calls in that order.
    ''' </summary>
    Public Shared Sub TraversetblGovMeeting(entity As tblGovMeeting, visitor As EntitiesIterator)

        If entity.tblGovMeetingAttendees IsNot Nothing Then
            For Each c In entity.tblGovMeetingAttendees
                visitor.Visit(c)
            Next
        End If

        If entity.tblSchool IsNot Nothing Then
            visitor.Visit(entity.tblSchool)
        End If

    End Sub

    ''' <summary>
    ''' The attendee is a link between a meeting and a governor and visits both ends. It is reached
    ''' from either side through the tblGovMeetingAttendees collections above.
    ''' </summary>
    Public Shared Sub TraversetblGovMeetingAttendee(entity As tblGovMeetingAttendee, visitor As EntitiesIterator)

        If entity.tblGovMeeting IsNot Nothing Then
            visitor.Visit(entity.tblGovMeeting)
        End If

        If entity.tblGovernor IsNot Nothing Then
            visitor.Visit(entity.tblGovernor)
        End If

    End Sub

    ''' <summary>
    ''' Makes at most two calls, for the position and the school, matching the tblGovPosCompositions
    ''' collection walked from the position side.
    ''' </summary>
    Public Shared Sub TraversetblGovPosComposition(entity As tblGovPosComposition, visitor As EntitiesIterator)

        If entity.tblGovPosition IsNot Nothing Then
            visitor.Visit(entity.tblGovPosition)
        End If

        If entity.tblSchool IsNot Nothing Then
            visitor.Visit(entity.tblSchool)
        End If

    End Sub

    ''' <summary>
    ''' Both collections are walked completely in turn, so every appointment-position element is
    ''' visited before the first composition element.
    ''' </summary>
    Public Shared Sub TraversetblGovPosition(entity As tblGovPosition, visitor As EntitiesIterator)

        If entity.tblGovApptPositions IsNot Nothing Then
            For Each c In entity.tblGovApptPositions
                visitor.Visit(c)
            Next
        End If

        If entity.tblGovPosCompositions IsNot Nothing Then
            For Each c In entity.tblGovPosCompositions
                visitor.Visit(c)
            Next
        End If

    End Sub

    ''' <summary>
    ''' Compositions are visited before appointments. An empty or Nothing collection in either place
    ''' simply adds no calls.
    ''' </summary>
    Public Shared Sub TraversetblGovType(entity As tblGovType, visitor As EntitiesIterator)

        If entity.tblGovCompositions IsNot Nothing Then
            For Each c In entity.tblGovCompositions
                visitor.Visit(c)
            Next
        End If

        If entity.tblGovAppointments IsNot Nothing Then
            For Each c In entity.tblGovAppointments
                visitor.Visit(c)
            Next
        End If

    End Sub

    ''' <summary>
    ''' Starts with the activity-plan collection, then eight single references, then members,
    ''' contact, teacher and waiting lists last. A group with 2 plans, every single reference set,
    ''' 10 members and 1 waiting-list entry makes 2 + 8 + 10 + 2 + 1 = 23 calls.
    ''' </summary>
    Public Shared Sub TraversetblGroup(entity As tblGroup, visitor As EntitiesIterator)

        If entity.tblActivityPlans IsNot Nothing Then
            For Each c In entity.tblActivityPlans
                visitor.Visit(c)
            Next
        End If

        If entity.tblActivityRate IsNot Nothing Then
            visitor.Visit(entity.tblActivityRate)
        End If

        If entity.tblArea IsNot Nothing Then
            visitor.Visit(entity.tblArea)
        End If

        If entity.tblBillingType IsNot Nothing Then
            visitor.Visit(entity.tblBillingType)
        End If

        If entity.tblDepartment IsNot Nothing Then
            visitor.Visit(entity.tblDepartment)
        End If

        If entity.tblFunding IsNot Nothing Then
            visitor.Visit(entity.tblFunding)
        End If

        If entity.tblGenre IsNot Nothing Then
            visitor.Visit(entity.tblGenre)
        End If

        If entity.tblLedgerCode IsNot Nothing Then
            visitor.Visit(entity.tblLedgerCode)
        End If

        If entity.tblVATCode IsNot Nothing Then
            visitor.Visit(entity.tblVATCode)
        End If

        ' Each member's own traversal visits this group again through its tblGroup reference.
        If entity.tblGroupMembers IsNot Nothing Then
            For Each c In entity.tblGroupMembers
                visitor.Visit(c)
            Next
        End If

        If entity.tblContact IsNot Nothing Then
            visitor.Visit(entity.tblContact)
        End If

        If entity.tblTeacher IsNot Nothing Then
            visitor.Visit(entity.tblTeacher)
        End If

        If entity.tblGroupWaitingLists IsNot Nothing Then
            For Each c In entity.tblGroupWaitingLists
                visitor.Visit(c)
            Next
        End If

    End Sub

    ''' <summary>
    ''' Walks five references, the billing-period collection, the group, the waiting-list
    ''' collection, then pupil and subject. The group reference here is what closes the loop with
    ''' the members collection in TraversetblGroup.
    ''' </summary>
    Public Shared Sub TraversetblGroupMember(entity As tblGroupMember, visitor As EntitiesIterator)

        If entity.tblBillingType IsNot Nothing Then
            visitor.Visit(entity.tblBillingType)
        End If

        If entity.tblCoachRoute IsNot Nothing Then
            visitor.Visit(entity.tblCoachRoute)
        End If

        If entity.tblCoachRouteStop IsNot Nothing Then
            visitor.Visit(entity.tblCoachRouteStop)
        End If

        If entity.tblLeaveReason IsNot Nothing Then
            visitor.Visit(entity.tblLeaveReason)
        End If

        If entity.tblResourceHireLoan IsNot Nothing Then
            visitor.Visit(entity.tblResourceHireLoan)
        End If

        ' Each billing period listed here points back to this member through its tblGroupMember
        ' reference.
        If entity.tblGroupMemberBillingPeriods IsNot Nothing Then
            For Each c In entity.tblGroupMemberBillingPeriods
                visitor.Visit(c)
            Next
        End If

        If entity.tblGroup IsNot Nothing Then
            visitor.Visit(entity.tblGroup)
        End If

        If entity.tblGroupWaitingLists IsNot Nothing Then
            For Each c In entity.tblGroupWaitingLists
                visitor.Visit(c)
            Next
        End If

        If entity.tblPupil IsNot Nothing Then
            visitor.Visit(entity.tblPupil)
        End If

        If entity.tblSubject IsNot Nothing Then
            visitor.Visit(entity.tblSubject)
        End If

    End Sub

    ''' <summary>
    ''' Holds two invoice references and two remission references that are checked and visited
    ''' independently. When both properties of a pair hold the same instance, that instance is
    ''' visited twice. At most ten calls are made.
    ''' </summary>
    Public Shared Sub TraversetblGroupMemberBillingPeriod(entity As tblGroupMemberBillingPeriod, visitor As EntitiesIterator)

        If entity.tblBillingPeriod IsNot Nothing Then
            visitor.Visit(entity.tblBillingPeriod)
        End If

        If entity.tblDLInvoiceBySponsorInvoiceTransID IsNot Nothing Then
            visitor.Visit(entity.tblDLInvoiceBySponsorInvoiceTransID)
        End If

        If entity.tblDLInvoiceByInvoiceTransID IsNot Nothing Then
            visitor.Visit(entity.tblDLInvoiceByInvoiceTransID)
        End If

        If entity.tblFunding IsNot Nothing Then
            visitor.Visit(entity.tblFunding)
        End If

        If entity.tblGroupMember IsNot Nothing Then
            visitor.Visit(entity.tblGroupMember)
        End If

        If entity.tblSponsor IsNot Nothing Then
            visitor.Visit(entity.tblSponsor)
        End If

        If entity.tblActivityRate IsNot Nothing Then
            visitor.Visit(entity.tblActivityRate)
        End If

        If entity.tblDebtor IsNot Nothing Then
            visitor.Visit(entity.tblDebtor)
        End If

        ' The remission pair follows the same rule as the invoice pair above, with each property
        ' visited on its own.
        If entity.tblRemissionByRemission IsNot Nothing Then
            visitor.Visit(entity.tblRemissionByRemission)
        End If

        If entity.tblRemissionByPayerRemission IsNot Nothing Then
            visitor.Visit(entity.tblRemissionByPayerRemission)
        End If

    End Sub

    ''' <summary>
    ''' Visits only single references, twelve of them, so a waiting-list entry makes between zero
    ''' and twelve calls. The group and the group member are passed separately, even though a member
    ''' also reaches its group.
    ''' </summary>
    Public Shared Sub TraversetblGroupWaitingList(entity As tblGroupWaitingList, visitor As EntitiesIterator)

        If entity.tblActivityRate IsNot Nothing Then
            visitor.Visit(entity.tblActivityRate)
        End If

        If entity.tblBillingType IsNot Nothing Then
            visitor.Visit(entity.tblBillingType)
        End If

        If entity.tblGroup IsNot Nothing Then
            visitor.Visit(entity.tblGroup)
        End If

        If entity.tblGroupMember IsNot Nothing Then
            visitor.Visit(entity.tblGroupMember)
        End If

        If entity.tblPayslip IsNot Nothing Then
            visitor.Visit(entity.tblPayslip)
        End If

        If entity.tblResourceGroup IsNot Nothing Then
            visitor.Visit(entity.tblResourceGroup)
        End If

        If entity.tblTeacher IsNot Nothing Then
            visitor.Visit(entity.tblTeacher)
        End If

        If entity.tblPupil IsNot Nothing Then
            visitor.Visit(entity.tblPupil)
        End If

        If entity.tblDebtor IsNot Nothing Then
            visitor.Visit(entity.tblDebtor)
        End If

        If entity.tblRemission IsNot Nothing Then
            visitor.Visit(entity.tblRemission)
        End If

        If entity.tblSubject IsNot Nothing Then
            visitor.Visit(entity.tblSubject)
        End If

        If entity.tblOnlineApplicationLine IsNot Nothing Then
            visitor.Visit(entity.tblOnlineApplicationLine)
        End If

    End Sub

    ''' <summary>
    ''' Makes at most one call, for the bank. This is the same shape as TraversetblInterestReceived
    ''' below.
    ''' </summary>
    Public Shared Sub TraversetblInterestPaid(entity As tblInterestPaid, visitor As EntitiesIterator)

        If entity.tblBank IsNot Nothing Then
            visitor.Visit(entity.tblBank)
        End If

    End Sub

    ''' <summary>
    ''' Mirrors TraversetblInterestPaid and also reaches only the bank.
    ''' </summary>
    Public Shared Sub TraversetblInterestReceived(entity As tblInterestReceived, visitor As EntitiesIterator)

        If entity.tblBank IsNot Nothing Then
            visitor.Visit(entity.tblBank)
        End If

    End Sub

    ''' <summary>
    ''' Visits the billing period first and the debtor last, with three collections walked in
    ''' between. An internal billing with 5 lines, no school billings and 3 pupil billing periods,
    ''' with both references set, gives 1 + 5 + 0 + 3 + 1 = 10 calls.
    ''' </summary>
    Public Shared Sub TraversetblInternalBilling(entity As tblInternalBilling, visitor As EntitiesIterator)

        If entity.tblBillingPeriod IsNot Nothing Then
            visitor.Visit(entity.tblBillingPeriod)
        End If

        ' Each line hands this billing back through its tblInternalBilling reference in
        ' TraversetblInternalBillingLine.
        If entity.tblInternalBillingLines IsNot Nothing Then
            For Each c In entity.tblInternalBillingLines
                visitor.Visit(c)
            Next
        End If

        If entity.tblSchoolBillings IsNot Nothing Then
            For Each c In entity.tblSchoolBillings
                visitor.Visit(c)
            Next
        End If

        If entity.tblPupilBillingPeriods IsNot Nothing Then
            For Each c In entity.tblPupilBillingPeriods
                visitor.Visit(c)
            Next
        End If

        If entity.tblDebtor IsNot Nothing Then
            visitor.Visit(entity.tblDebtor)
        End If

    End Sub

    ''' <summary>
    ''' Makes at most four calls: department, parent billing, ledger code and VAT code, in that
    ''' order.
    ''' </summary>
    Public Shared Sub TraversetblInternalBillingLine(entity As tblInternalBillingLine, visitor As EntitiesIterator)

        If entity.tblDepartment IsNot Nothing Then
            visitor.Visit(entity.tblDepartment)
        End If

        If entity.tblInternalBilling IsNot Nothing Then
            visitor.Visit(entity.tblInternalBilling)
        End If

        If entity.tblLedgerCode IsNot Nothing Then
            visitor.Visit(entity.tblLedgerCode)
        End If

        If entity.tblVATCode IsNot Nothing Then
            visitor.Visit(entity.tblVATCode)
        End If

    End Sub

    ''' <summary>
    ''' The body is empty, so neither argument is read. Calling it with Nothing for either argument
    ''' therefore raises no error and makes no Visit calls.
    ''' </summary>
    Public Shared Sub TraversetblInvalidLogIn(entity As tblInvalidLogIn, visitor As EntitiesIterator)

    End Sub

    ''' <summary>
    ''' Walks six collections and no single references. Journal lines listed here link back to the
    ''' set through the tblInvoiceSet reference that TraversetblJournalLine visits.
    ''' </summary>
    Public Shared Sub TraversetblInvoiceSet(entity As tblInvoiceSet, visitor As EntitiesIterator)

        If entity.tblDLCreditSubmissions IsNot Nothing Then
            For Each c In entity.tblDLCreditSubmissions
                visitor.Visit(c)
            Next
        End If

        If entity.tblDLInvoices IsNot Nothing Then
            For Each c In entity.tblDLInvoices
                visitor.Visit(c)
            Next
        End If

        If entity.tblJournalLines IsNot Nothing Then
            For Each c In entity.tblJournalLines
                visitor.Visit(c)
            Next
        End If

        If entity.tblPayslipLines IsNot Nothing Then
            For Each c In entity.tblPayslipLines
                visitor.Visit(c)
            Next
        End If

        If entity.tblResourceApplications IsNot Nothing Then
            For Each c In entity.tblResourceApplications
                visitor.Visit(c)
            Next
        End If

        If entity.tblDLCredits IsNot Nothing Then
            For Each c In entity.tblDLCredits
                visitor.Visit(c)
            Next
        End If

    End Sub

    ''' <summary>
    ''' Passes each contact that has this job role. A role with no contacts makes no calls.
    ''' </summary>
    Public Shared Sub TraversetblJobRole(entity As tblJobRole, visitor As EntitiesIterator)

        If entity.tblContacts IsNot Nothing Then
            For Each c In entity.tblContacts
                visitor.Visit(c)
            Next
        End If

    End Sub

    ''' <summary>
    ''' Each journal line visited here returns to this journal through its own tblJournal reference.
    ''' </summary>
    Public Shared Sub TraversetblJournal(entity As tblJournal, visitor As EntitiesIterator)

        If entity.tblJournalLines IsNot Nothing Then
            For Each c In entity.tblJournalLines
                visitor.Visit(c)
            Next
        End If

    End Sub

    ''' <summary>
    ''' Makes up to seven reference visits, with the journal and the invoice set both among them. A
    ''' line is reachable from either of those parents, so it can be met twice in one walk.
    ''' </summary>
    Public Shared Sub TraversetblJournalLine(entity As tblJournalLine, visitor As EntitiesIterator)

        If entity.tblBillingPeriod IsNot Nothing Then
            visitor.Visit(entity.tblBillingPeriod)
        End If

        If entity.tblCreditReason IsNot Nothing Then
            visitor.Visit(entity.tblCreditReason)
        End If

        If entity.tblDepartment IsNot Nothing Then
            visitor.Visit(entity.tblDepartment)
        End If

        If entity.tblJournal IsNot Nothing Then
            visitor.Visit(entity.tblJournal)
        End If

        If entity.tblLedgerCode IsNot Nothing Then
            visitor.Visit(entity.tblLedgerCode)
        End If

        If entity.tblInvoiceSet IsNot Nothing Then
            visitor.Visit(entity.tblInvoiceSet)
        End If

        If entity.tblDebtor IsNot Nothing Then
            visitor.Visit(entity.tblDebtor)
        End If

    End Sub

    ''' <summary>
    ''' Walks four collections in fixed order, from group members to subscription members. Each
    ''' element carries the leave reason that links it here, so a full walk of all of them makes one
    ''' call per element.
    ''' </summary>
    Public Shared Sub TraversetblLeaveReason(entity As tblLeaveReason, visitor As EntitiesIterator)

        If entity.tblGroupMembers IsNot Nothing Then
            For Each c In entity.tblGroupMembers
                visitor.Visit(c)
            Next
        End If

        If entity.tblPupilPaths IsNot Nothing Then
            For Each c In entity.tblPupilPaths
                visitor.Visit(c)
            Next
        End If

        If entity.tblPupilTuitions IsNot Nothing Then
            For Each c In entity.tblPupilTuitions
                visitor.Visit(c)
            Next
        End If

        If entity.tblSubscriptionMembers IsNot Nothing Then
            For Each c In entity.tblSubscriptionMembers
                visitor.Visit(c)
            Next
        End If

    End Sub

    ''' <summary>
    ''' The body is empty, like TraversetblInvalidLogIn. No related entity is passed on, and neither
    ''' argument is read.
    ''' </summary>
    Public Shared Sub TraversetblLedgerAllocation(entity As tblLedgerAllocation, visitor As EntitiesIterator)

    End Sub

End Class

End Namespace
