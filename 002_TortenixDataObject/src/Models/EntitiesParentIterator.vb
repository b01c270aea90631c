Imports System.Collections.ObjectModel
Imports System.Runtime.Serialization

Imports Tortenix.Manager.DataObject.Extensions

Namespace Models

  ''' <summary>
  ''' Collects every record reachable from one starting record, each only once, and lets callers run
  ''' an action on the collected records of one type. Items keeps them in the order they were first
  ''' reached, so the starting record is always first unless it was Nothing.
  ''' </summary>
  Public Class EntitiesParentIterator
    Implements IEnumerable
    Implements IEnumerable(Of Object)
    ''' <summary>
    ''' Starts as Nothing and is only created by WritableItems on first use. Any code that reads or
    ''' writes the list must go through that property, not this field.
    ''' </summary>
    <DataMemberAttribute(Name:="Items")>
    Protected _items As List(Of Object) 'use for serialization only
    ''' <summary>
    ''' Private so that Create is the only way to get an instance. Because Visit is Friend, code
    ''' outside this assembly cannot add records after Create returns.
    ''' </summary>
    Private Sub New()
    End Sub
    ''' <summary>
    ''' A Nothing entity gives an empty collection, not an error. T only fixes the parameter type;
    ''' which links are followed depends on the runtime type of the object passed in.
    ''' </summary>
    Public Shared Function Create(Of T)(ByVal entity As T) As EntitiesParentIterator
      Dim grid As EntitiesParentIterator = New EntitiesParentIterator()
      grid.Visit(entity)
      Return grid
    End Function
    ''' <summary>
    ''' Runs the action once per collected record whose runtime type is TFilter or derives from it,
    ''' in collection order. Records of other types are skipped. If nothing matches, the action is
    ''' never called, so a Nothing action only throws NullReferenceException when there is at least
    ''' one match.
    ''' </summary>
    Public Sub Execute(Of TFilter)(ByVal action As Action(Of TFilter))
      ' This enumerates the live list behind Items, not a copy. If the action causes Visit to add
      ' to this same collection, the loop throws InvalidOperationException.
      For Each value As TFilter In Items.OfType(Of TFilter)()
        action(value)
      Next
    End Sub
    ''' <summary>
    ''' Same behaviour as the instance Execute, for callers holding a collection built earlier. A
    ''' Nothing ParentIterator throws NullReferenceException before any action runs.
    ''' </summary>
    Public Shared Sub Execute(Of TFilter)(ByVal ParentIterator As EntitiesParentIterator, ByVal action As Action(Of TFilter))
      For Each value As TFilter In ParentIterator.Items.OfType(Of TFilter)()
        action(value)
      Next
    End Sub
    ''' <summary>
    ''' Builds a new collection on every call and then discards it. Repeated calls walk the whole
    ''' record graph again each time; keep the result of Create when running several actions over
    ''' the same records.
    ''' </summary>
    Public Shared Sub Execute(Of TEntity, TFilter)(ByVal entity As TEntity, ByVal action As Action(Of TFilter))
      ' TEntity is passed through explicitly so that inference does not pick a different type
      ' argument for Create.
      Dim ParentIterator As EntitiesParentIterator = EntitiesParentIterator.Create(Of TEntity)(entity)
      For Each value As TFilter In ParentIterator.Items.OfType(Of TFilter)()
        action(value)
      Next
    End Sub
    ''' <summary>
    ''' Each call returns a new read-only wrapper around the same list. Callers cannot change it,
    ''' but it reflects any records added after it was obtained.
    ''' </summary>
    Public ReadOnly Property Items As ReadOnlyCollection(Of Object)
      Get
        Return WritableItems.AsReadOnly()
      End Get
    End Property
    ''' <summary>
    ''' Lazily creates the list, so an instance whose field was never set, or was set to Nothing,
    ''' still behaves as an empty collection.
    ''' </summary>
    Protected ReadOnly Property WritableItems As List(Of Object)
      Get
        If _items Is Nothing Then _items = New List(Of Object)()
        Return _items
      End Get
    End Property
    ''' <summary>
    ''' Records are added before their links are followed. Any Visit call made while walking a
    ''' record's links, for that same record, therefore finds it already present and returns at
    ''' once. This is what stops records that point back at each other from recursing without end.
    ''' </summary>
    Friend Sub Visit(ByVal entity As Object)
      ' Nothing is ignored, so a missing link on a record needs no check at the call site.
      ' Contains uses the objects' Equals. If an entity type overrides Equals, two distinct
      ' objects that compare equal are treated as one record and only the first is walked. Each
      ' check scans the whole list, so the cost grows with the square of the number of records
      ' collected.
      If entity IsNot Nothing AndAlso Not WritableItems.Contains(entity) Then
        ' Must stay before the Select Case. Moving it after the dispatch would let a link cycle
        ' reach this record again before it is marked as seen.
        WritableItems.Add(entity)
        ' Matching uses the runtime type's short name only, not its namespace or base types. A
        ' subclass with a different name matches no case: it is still collected, but its links are
        ' not followed. A type absent from this list is handled the same way.
        Select Case entity.GetType().Name
          Case GetType(sysdiagram).Name
            CType(entity, sysdiagram).Traversesysdiagram(Me)
          Case GetType(tblAccountType).Name
            CType(entity, tblAccountType).TraversetblAccountType(Me)
          Case GetType(tblActivity).Name
            CType(entity, tblActivity).TraversetblActivity(Me)
          Case GetType(tblActivityClassification).Name
            CType(entity, tblActivityClassification).TraversetblActivityClassification(Me)
          Case GetType(tblActivityGroup).Name
            CType(entity, tblActivityGroup).TraversetblActivityGroup(Me)
          Case GetType(tblActivityPlan).Name
            CType(entity, tblActivityPlan).TraversetblActivityPlan(Me)
          Case GetType(tblActivityRate).Name
            CType(entity, tblActivityRate).TraversetblActivityRate(Me)
          Case GetType(tblActivityRateCharge).Name
            CType(entity, tblActivityRateCharge).TraversetblActivityRateCharge(Me)
          Case GetType(tblActivityRateRule).Name
            CType(entity, tblActivityRateRule).TraversetblActivityRateRule(Me)
          Case GetType(tblActivityRateRuleResult).Name
            CType(entity, tblActivityRateRuleResult).TraversetblActivityRateRuleResult(Me)
          Case GetType(tblActivityType).Name
            CType(entity, tblActivityType).TraversetblActivityType(Me)
          Case GetType(tblAllocHour).Name
            CType(entity, tblAllocHour).TraversetblAllocHour(Me)
          Case GetType(tblArea).Name
            CType(entity, tblArea).TraversetblArea(Me)
          Case GetType(tblAssessment).Name
            CType(entity, tblAssessment).TraversetblAssessment(Me)
          Case GetType(tblAsset).Name
            CType(entity, tblAsset).TraversetblAsset(Me)
          Case GetType(tblAuditEntry).Name
            CType(entity, tblAuditEntry).TraversetblAuditEntry(Me)
          Case GetType(tblAuditEntryDetail).Name
            CType(entity, tblAuditEntryDetail).TraversetblAuditEntryDetail(Me)
          Case GetType(tblBank).Name
            CType(entity, tblBank).TraversetblBank(Me)
          Case GetType(tblBankCharge).Name
            CType(entity, tblBankCharge).TraversetblBankCharge(Me)
          Case GetType(tblBillingPeriod).Name
            CType(entity, tblBillingPeriod).TraversetblBillingPeriod(Me)
          Case GetType(tblBillingType).Name
            CType(entity, tblBillingType).TraversetblBillingType(Me)
          Case GetType(tblBusinessType).Name
            CType(entity, tblBusinessType).TraversetblBusinessType(Me)
          Case GetType(tblCalendarExcludeDate).Name
            CType(entity, tblCalendarExcludeDate).TraversetblCalendarExcludeDate(Me)
          Case GetType(tblCash).Name
            CType(entity, tblCash).TraversetblCash(Me)
          Case GetType(tblCashPaid).Name
            CType(entity, tblCashPaid).TraversetblCashPaid(Me)
          Case GetType(tblCashReceived).Name
            CType(entity, tblCashReceived).TraversetblCashReceived(Me)
          Case GetType(tblCentre).Name
            CType(entity, tblCentre).TraversetblCentre(Me)
          Case GetType(tblCheque).Name
            CType(entity, tblCheque).TraversetblCheque(Me)
          Case GetType(tblCLCredit).Name
            CType(entity, tblCLCredit).TraversetblCLCredit(Me)
          Case GetType(tblCLCreditLine).Name
            CType(entity, tblCLCreditLine).TraversetblCLCreditLine(Me)
          Case GetType(tblCLInvoice).Name
            CType(entity, tblCLInvoice).TraversetblCLInvoice(Me)
          Case GetType(tblCLInvoiceLine).Name
            CType(entity, tblCLInvoiceLine).TraversetblCLInvoiceLine(Me)
          Case GetType(tblCoachRoute).Name
            CType(entity, tblCoachRoute).TraversetblCoachRoute(Me)
          Case GetType(tblCoachRouteStop).Name
            CType(entity, tblCoachRouteStop).TraversetblCoachRouteStop(Me)
          Case GetType(tblCommittee).Name
            CType(entity, tblCommittee).TraversetblCommittee(Me)
          Case GetType(tblCommitteeMeeting).Name
            CType(entity, tblCommitteeMeeting).TraversetblCommitteeMeeting(Me)
          Case GetType(tblCommitteeMeetingAttendee).Name
            CType(entity, tblCommitteeMeetingAttendee).TraversetblCommitteeMeetingAttendee(Me)
          Case GetType(tblCommitteeMember).Name
            CType(entity, tblCommitteeMember).TraversetblCommitteeMember(Me)
          Case GetType(tblCommitteeMemberType).Name
            CType(entity, tblCommitteeMemberType).TraversetblCommitteeMemberType(Me)
          Case GetType(tblConfiguration).Name
            CType(entity, tblConfiguration).TraversetblConfiguration(Me)
          Case GetType(tblContact).Name
            CType(entity, tblContact).TraversetblContact(Me)
          Case GetType(tblContactActivity).Name
            CType(entity, tblContactActivity).TraversetblContactActivity(Me)
          Case GetType(tblContactActivityAttachment).Name
            CType(entity, tblContactActivityAttachment).TraversetblContactActivityAttachment(Me)
          Case GetType(tblContactActivityAttachmentImage).Name
            CType(entity, tblContactActivityAttachmentImage).TraversetblContactActivityAttachmentImage(Me)
          Case GetType(tblContactActivitySharedAttachment).Name
            CType(entity, tblContactActivitySharedAttachment).TraversetblContactActivitySharedAttachment(Me)
          Case GetType(tblContactAssociation).Name
            CType(entity, tblContactAssociation).TraversetblContactAssociation(Me)
          Case GetType(tblContactCategory).Name
            CType(entity, tblContactCategory).TraversetblContactCategory(Me)
          Case GetType(tblContactDocument).Name
            CType(entity, tblContactDocument).TraversetblContactDocument(Me)
          Case GetType(tblContactList).Name
            CType(entity, tblContactList).TraversetblContactList(Me)
          Case GetType(tblContactListMember).Name
            CType(entity, tblContactListMember).TraversetblContactListMember(Me)
          Case GetType(tblContactPublishProfile).Name
            CType(entity, tblContactPublishProfile).TraversetblContactPublishProfile(Me)
          Case GetType(tblContractRate).Name
            CType(entity, tblContractRate).TraversetblContractRate(Me)
          Case GetType(tblContractRateDetail).Name
            CType(entity, tblContractRateDetail).TraversetblContractRateDetail(Me)
          Case GetType(tblCourse).Name
            CType(entity, tblCourse).TraversetblCourse(Me)
          Case GetType(tblCourseModule).Name
            CType(entity, tblCourseModule).TraversetblCourseModule(Me)
          Case GetType(tblCreditor).Name
            CType(entity, tblCreditor).TraversetblCreditor(Me)
          Case GetType(tblCreditReason).Name
            CType(entity, tblCreditReason).TraversetblCreditReason(Me)
          Case GetType(tblCreditTransfer).Name
            CType(entity, tblCreditTransfer).TraversetblCreditTransfer(Me)
          Case GetType(tblCurrentUser).Name
            CType(entity, tblCurrentUser).TraversetblCurrentUser(Me)
          Case GetType(tblDebitTransfer).Name
            CType(entity, tblDebitTransfer).TraversetblDebitTransfer(Me)
          Case GetType(tblDebtor).Name
            CType(entity, tblDebtor).TraversetblDebtor(Me)
          Case GetType(tblDebtorBillingAdjustment).Name
            CType(entity, tblDebtorBillingAdjustment).TraversetblDebtorBillingAdjustment(Me)
          Case GetType(tblDebtorPaymentInterface).Name
            CType(entity, tblDebtorPaymentInterface).TraversetblDebtorPaymentInterface(Me)
          Case GetType(tblDebtorPaymentInterfaceLine).Name
            CType(entity, tblDebtorPaymentInterfaceLine).TraversetblDebtorPaymentInterfaceLine(Me)
          Case GetType(tblDebtorRemission).Name
            CType(entity, tblDebtorRemission).TraversetblDebtorRemission(Me)
          Case GetType(tblDebtorsLetter).Name
            CType(entity, tblDebtorsLetter).TraversetblDebtorsLetter(Me)
          Case GetType(tblDepartment).Name
            CType(entity, tblDepartment).TraversetblDepartment(Me)
          Case GetType(tblDiary).Name
            CType(entity, tblDiary).TraversetblDiary(Me)
          Case GetType(tblDiaryActivity).Name
            CType(entity, tblDiaryActivity).TraversetblDiaryActivity(Me)
          Case GetType(tblDiaryEvent).Name
            CType(entity, tblDiaryEvent).TraversetblDiaryEvent(Me)
          Case GetType(tblDiaryEventActivity).Name
            CType(entity, tblDiaryEventActivity).TraversetblDiaryEventActivity(Me)
          Case GetType(tblDiaryPupil).Name
            CType(entity, tblDiaryPupil).TraversetblDiaryPupil(Me)
          Case GetType(tblDiaryTeacher).Name
            CType(entity, tblDiaryTeacher).TraversetblDiaryTeacher(Me)
          Case GetType(tblDiaryTeacherActivity).Name
            CType(entity, tblDiaryTeacherActivity).TraversetblDiaryTeacherActivity(Me)
          Case GetType(tblDiaryTeacherActivityBreak).Name
            CType(entity, tblDiaryTeacherActivityBreak).TraversetblDiaryTeacherActivityBreak(Me)
          Case GetType(tblDiaryUser).Name
            CType(entity, tblDiaryUser).TraversetblDiaryUser(Me)
          Case GetType(tblDiaryVenue).Name
            CType(entity, tblDiaryVenue).TraversetblDiaryVenue(Me)
          Case GetType(tblDLCredit).Name
            CType(entity, tblDLCredit).TraversetblDLCredit(Me)
          Case GetType(tblDLCreditLine).Name
            CType(entity, tblDLCreditLine).TraversetblDLCreditLine(Me)
          Case GetType(tblDLCreditLineSubmission).Name
            CType(entity, tblDLCreditLineSubmission).TraversetblDLCreditLineSubmission(Me)
          Case GetType(tblDLCreditSubmission).Name
            CType(entity, tblDLCreditSubmission).TraversetblDLCreditSubmission(Me)
          Case GetType(tblDLInvoice).Name
            CType(entity, tblDLInvoice).TraversetblDLInvoice(Me)
          Case GetType(tblDLInvoiceLine).Name
            CType(entity, tblDLInvoiceLine).TraversetblDLInvoiceLine(Me)
          Case GetType(tblDocument).Name
            CType(entity, tblDocument).TraversetblDocument(Me)
          Case GetType(tblDocumentVersion).Name
            CType(entity, tblDocumentVersion).TraversetblDocumentVersion(Me)
          Case GetType(tblEmployee).Name
            CType(entity, tblEmployee).TraversetblEmployee(Me)
          Case GetType(tblErrorLog).Name
            CType(entity, tblErrorLog).TraversetblErrorLog(Me)
          Case GetType(tblEthnicGroup).Name
            CType(entity, tblEthnicGroup).TraversetblEthnicGroup(Me)
          Case GetType(tblEvent).Name
            CType(entity, tblEvent).TraversetblEvent(Me)
          Case GetType(tblEventAddOn).Name
            CType(entity, tblEventAddOn).TraversetblEventAddOn(Me)
          Case GetType(tblEventCancelReason).Name
            CType(entity, tblEventCancelReason).TraversetblEventCancelReason(Me)
          Case GetType(tblEventCategory).Name
            CType(entity, tblEventCategory).TraversetblEventCategory(Me)
          Case GetType(tblEventCategoryRelationship).Name
            CType(entity, tblEventCategoryRelationship).TraversetblEventCategoryRelationship(Me)
          Case GetType(tblEventDelegate).Name
            CType(entity, tblEventDelegate).TraversetblEventDelegate(Me)
          Case GetType(tblEventDelegateAddOn).Name
            CType(entity, tblEventDelegateAddOn).TraversetblEventDelegateAddOn(Me)
          Case GetType(tblEventGroupBooking).Name
            CType(entity, tblEventGroupBooking).TraversetblEventGroupBooking(Me)
          Case GetType(tblEventInterestSource).Name
            CType(entity, tblEventInterestSource).TraversetblEventInterestSource(Me)
          Case GetType(tblEventLevel).Name
            CType(entity, tblEventLevel).TraversetblEventLevel(Me)
          Case GetType(tblEventPeriod).Name
            CType(entity, tblEventPeriod).TraversetblEventPeriod(Me)
          Case GetType(tblEventRelatedDocument).Name
            CType(entity, tblEventRelatedDocument).TraversetblEventRelatedDocument(Me)
          Case GetType(tblEventSchedule).Name
            CType(entity, tblEventSchedule).TraversetblEventSchedule(Me)
          Case GetType(tblEventScheduleTeacher).Name
            CType(entity, tblEventScheduleTeacher).TraversetblEventScheduleTeacher(Me)
          Case GetType(tblEventSection).Name
            CType(entity, tblEventSection).TraversetblEventSection(Me)
          Case GetType(tblEventType).Name
            CType(entity, tblEventType).TraversetblEventType(Me)
          Case GetType(tblExam).Name
            CType(entity, tblExam).TraversetblExam(Me)
          Case GetType(tblExamBoard).Name
            CType(entity, tblExamBoard).TraversetblExamBoard(Me)
          Case GetType(tblExpense).Name
            CType(entity, tblExpense).TraversetblExpense(Me)
          Case GetType(tblExternalBadDebt).Name
            CType(entity, tblExternalBadDebt).TraversetblExternalBadDebt(Me)
          Case GetType(tblExternalOverdueLetter).Name
            CType(entity, tblExternalOverdueLetter).TraversetblExternalOverdueLetter(Me)
          Case GetType(tblExternalPupil).Name
            CType(entity, tblExternalPupil).TraversetblExternalPupil(Me)
          Case GetType(tblExternalSyncBatch).Name
            CType(entity, tblExternalSyncBatch).TraversetblExternalSyncBatch(Me)
          Case GetType(tblExternalSyncBatchItem).Name
            CType(entity, tblExternalSyncBatchItem).TraversetblExternalSyncBatchItem(Me)
          Case GetType(tblFaculty).Name
            CType(entity, tblFaculty).TraversetblFaculty(Me)
          Case GetType(tblFinancialPeriod).Name
            CType(entity, tblFinancialPeriod).TraversetblFinancialPeriod(Me)
          Case GetType(tblFinancialYear).Name
            CType(entity, tblFinancialYear).TraversetblFinancialYear(Me)
          Case GetType(tblFunctionLog).Name
            CType(entity, tblFunctionLog).TraversetblFunctionLog(Me)
          Case GetType(tblFunding).Name
            CType(entity, tblFunding).TraversetblFunding(Me)
          Case GetType(tblGenre).Name
            CType(entity, tblGenre).TraversetblGenre(Me)
          Case GetType(tblGovApplication).Name
            CType(entity, tblGovApplication).TraversetblGovApplication(Me)
          Case GetType(tblGovAppointment).Name
            CType(entity, tblGovAppointment).TraversetblGovAppointment(Me)
          Case GetType(tblGovApptPosition).Name
            CType(entity, tblGovApptPosition).TraversetblGovApptPosition(Me)
          Case GetType(tblGovComposition).Name
            CType(entity, tblGovComposition).TraversetblGovComposition(Me)
          Case GetType(tblGovDisclosureDoc).Name
            CType(entity, tblGovDisclosureDoc).TraversetblGovDisclosureDoc(Me)
          Case GetType(tblGovDisclosureDocType).Name
            CType(entity, tblGovDisclosureDocType).TraversetblGovDisclosureDocType(Me)
          Case GetType(tblGovernor).Name
            CType(entity, tblGovernor).TraversetblGovernor(Me)
          Case GetType(tblGovFinishReason).Name
            CType(entity, tblGovFinishReason).TraversetblGovFinishReason(Me)
          Case GetType(tblGovMeeting).Name
            CType(entity, tblGovMeeting).TraversetblGovMeeting(Me)
          Case GetType(tblGovMeetingAttendee).Name
            CType(entity, tblGovMeetingAttendee).TraversetblGovMeetingAttendee(Me)
          Case GetType(tblGovPosComposition).Name
            CType(entity, tblGovPosComposition).TraversetblGovPosComposition(Me)
          Case GetType(tblGovPosition).Name
            CType(entity, tblGovPosition).TraversetblGovPosition(Me)
          Case GetType(tblGovType).Name
            CType(entity, tblGovType).TraversetblGovType(Me)
          Case GetType(tblGroup).Name
            CType(entity, tblGroup).TraversetblGroup(Me)
          Case GetType(tblGroupMember).Name
            CType(entity, tblGroupMember).TraversetblGroupMember(Me)
          Case GetType(tblGroupMemberBillingPeriod).Name
            CType(entity, tblGroupMemberBillingPeriod).TraversetblGroupMemberBillingPeriod(Me)
          Case GetType(tblGroupWaitingList).Name
            CType(entity, tblGroupWaitingList).TraversetblGroupWaitingList(Me)
          Case GetType(tblInterestPaid).Name
            CType(entity, tblInterestPaid).TraversetblInterestPaid(Me)
          Case GetType(tblInterestReceived).Name
            CType(entity, tblInterestReceived).TraversetblInterestReceived(Me)
          Case GetType(tblInternalBilling).Name
            CType(entity, tblInternalBilling).TraversetblInternalBilling(Me)
          Case GetType(tblInternalBillingLine).Name
            CType(entity, tblInternalBillingLine).TraversetblInternalBillingLine(Me)
          Case GetType(tblInvalidLogIn).Name
            CType(entity, tblInvalidLogIn).TraversetblInvalidLogIn(Me)
          Case GetType(tblInvoiceSet).Name
            CType(entity, tblInvoiceSet).TraversetblInvoiceSet(Me)
          Case GetType(tblJobRole).Name
            CType(entity, tblJobRole).TraversetblJobRole(Me)
          Case GetType(tblJournal).Name
            CType(entity, tblJournal).TraversetblJournal(Me)
          Case GetType(tblJournalLine).Name
            CType(entity, tblJournalLine).TraversetblJournalLine(Me)
          Case GetType(tblLeaveReason).Name
            CType(entity, tblLeaveReason).TraversetblLeaveReason(Me)
          Case GetType(tblLedgerAllocation).Name
            CType(entity, tblLedgerAllocation).TraversetblLedgerAllocation(Me)
          Case GetType(tblLedgerCode).Name
            CType(entity, tblLedgerCode).TraversetblLedgerCode(Me)
          Case GetType(tblLiveProspectu).Name
            CType(entity, tblLiveProspectu).TraversetblLiveProspectu(Me)
          Case GetType(tblLiveProspectusActivity).Name
            CType(entity, tblLiveProspectusActivity).TraversetblLiveProspectusActivity(Me)
          Case GetType(tblLiveUser).Name
            CType(entity, tblLiveUser).TraversetblLiveUser(Me)
          Case GetType(tblLoan).Name
            CType(entity, tblLoan).TraversetblLoan(Me)
          Case GetType(tblLookup).Name
            CType(entity, tblLookup).TraversetblLookup(Me)
          Case GetType(tblMedia).Name
            CType(entity, tblMedia).TraversetblMedia(Me)
          Case GetType(tblMediaType).Name
            CType(entity, tblMediaType).TraversetblMediaType(Me)
          Case GetType(tblNTC).Name
            CType(entity, tblNTC).TraversetblNTC(Me)
          Case GetType(tblNTD).Name
            CType(entity, tblNTD).TraversetblNTD(Me)
          Case GetType(tblOfstedGrade).Name
            CType(entity, tblOfstedGrade).TraversetblOfstedGrade(Me)
          Case GetType(tblOfstedInspection).Name
            CType(entity, tblOfstedInspection).TraversetblOfstedInspection(Me)
          Case GetType(tblOnlineApplication).Name
            CType(entity, tblOnlineApplication).TraversetblOnlineApplication(Me)
          Case GetType(tblOnlineApplicationAddOn).Name
            CType(entity, tblOnlineApplicationAddOn).TraversetblOnlineApplicationAddOn(Me)
          Case GetType(tblOnlineApplicationLine).Name
            CType(entity, tblOnlineApplicationLine).TraversetblOnlineApplicationLine(Me)
          Case GetType(tblOnlineApplicationLineConsent).Name
            CType(entity, tblOnlineApplicationLineConsent).TraversetblOnlineApplicationLineConsent(Me)
          Case GetType(tblOnlineTuition).Name
            CType(entity, tblOnlineTuition).TraversetblOnlineTuition(Me)
          Case GetType(tblOnlineTuitionLine).Name
            CType(entity, tblOnlineTuitionLine).TraversetblOnlineTuitionLine(Me)
          Case GetType(tblOpportunity).Name
            CType(entity, tblOpportunity).TraversetblOpportunity(Me)
          Case GetType(tblOpportunityLine).Name
            CType(entity, tblOpportunityLine).TraversetblOpportunityLine(Me)
          Case GetType(tblParameterAccounting).Name
            CType(entity, tblParameterAccounting).TraversetblParameterAccounting(Me)
          Case GetType(tblParameterEducation).Name
            CType(entity, tblParameterEducation).TraversetblParameterEducation(Me)
          Case GetType(tblParameterEvent).Name
            CType(entity, tblParameterEvent).TraversetblParameterEvent(Me)
          Case GetType(tblParameterFinance).Name
            CType(entity, tblParameterFinance).TraversetblParameterFinance(Me)
          Case GetType(tblParameterPortal).Name
            CType(entity, tblParameterPortal).TraversetblParameterPortal(Me)
          Case GetType(tblParent).Name
            CType(entity, tblParent).TraversetblParent(Me)
          Case GetType(tblPayScale).Name
            CType(entity, tblPayScale).TraversetblPayScale(Me)
          Case GetType(tblPayScalePoint).Name
            CType(entity, tblPayScalePoint).TraversetblPayScalePoint(Me)
          Case GetType(tblPayslip).Name
            CType(entity, tblPayslip).TraversetblPayslip(Me)
          Case GetType(tblPayslipLine).Name
            CType(entity, tblPayslipLine).TraversetblPayslipLine(Me)
          Case GetType(tblPayslipSubLine).Name
            CType(entity, tblPayslipSubLine).TraversetblPayslipSubLine(Me)
          Case GetType(tblProduct).Name
            CType(entity, tblProduct).TraversetblProduct(Me)
          Case GetType(tblProductGroup).Name
            CType(entity, tblProductGroup).TraversetblProductGroup(Me)
          Case GetType(tblProspectu).Name
            CType(entity, tblProspectu).TraversetblProspectu(Me)
          Case GetType(tblProvision).Name
            CType(entity, tblProvision).TraversetblProvision(Me)
          Case GetType(tblProvisionPeriod).Name
            CType(entity, tblProvisionPeriod).TraversetblProvisionPeriod(Me)
          Case GetType(tblProvisionType).Name
            CType(entity, tblProvisionType).TraversetblProvisionType(Me)
          Case GetType(tblPublishError).Name
            CType(entity, tblPublishError).TraversetblPublishError(Me)
          Case GetType(tblPupil).Name
            CType(entity, tblPupil).TraversetblPupil(Me)
          Case GetType(tblPupilApplication).Name
            CType(entity, tblPupilApplication).TraversetblPupilApplication(Me)
          Case GetType(tblPupilAttendance).Name
            CType(entity, tblPupilAttendance).TraversetblPupilAttendance(Me)
          Case GetType(tblPupilBillingPeriod).Name
            CType(entity, tblPupilBillingPeriod).TraversetblPupilBillingPeriod(Me)
          Case GetType(tblPupilCourseTuition).Name
            CType(entity, tblPupilCourseTuition).TraversetblPupilCourseTuition(Me)
          Case GetType(tblPupilPath).Name
            CType(entity, tblPupilPath).TraversetblPupilPath(Me)
          Case GetType(tblPupilProvision).Name
            CType(entity, tblPupilProvision).TraversetblPupilProvision(Me)
          Case GetType(tblPupilSchool).Name
            CType(entity, tblPupilSchool).TraversetblPupilSchool(Me)
          Case GetType(tblPupilTuition).Name
            CType(entity, tblPupilTuition).TraversetblPupilTuition(Me)
          Case GetType(tblPupilTuitionCredit).Name
            CType(entity, tblPupilTuitionCredit).TraversetblPupilTuitionCredit(Me)
          Case GetType(tblPupilTuitionDetail).Name
            CType(entity, tblPupilTuitionDetail).TraversetblPupilTuitionDetail(Me)
          Case GetType(tblPupilWaitingList).Name
            CType(entity, tblPupilWaitingList).TraversetblPupilWaitingList(Me)
          Case GetType(tblQuote).Name
            CType(entity, tblQuote).TraversetblQuote(Me)
          Case GetType(tblQuoteLine).Name
            CType(entity, tblQuoteLine).TraversetblQuoteLine(Me)
          Case GetType(tblRegisterKey).Name
            CType(entity, tblRegisterKey).TraversetblRegisterKey(Me)
          Case GetType(tblRelationshipType).Name
            CType(entity, tblRelationshipType).TraversetblRelationshipType(Me)
          Case GetType(tblRemission).Name
            CType(entity, tblRemission).TraversetblRemission(Me)
          Case GetType(tblRemissionScale).Name
            CType(entity, tblRemissionScale).TraversetblRemissionScale(Me)
          Case GetType(tblRepairer).Name
            CType(entity, tblRepairer).TraversetblRepairer(Me)
          Case GetType(tblReportComment).Name
            CType(entity, tblReportComment).TraversetblReportComment(Me)
          Case GetType(tblReportCommentCategory).Name
            CType(entity, tblReportCommentCategory).TraversetblReportCommentCategory(Me)
          Case GetType(tblReportDiscipline).Name
            CType(entity, tblReportDiscipline).TraversetblReportDiscipline(Me)
          Case GetType(tblReportDisciplineComment).Name
            CType(entity, tblReportDisciplineComment).TraversetblReportDisciplineComment(Me)
          Case GetType(tblReportDisciplineTechnique).Name
            CType(entity, tblReportDisciplineTechnique).TraversetblReportDisciplineTechnique(Me)
          Case GetType(tblReportLevel).Name
            CType(entity, tblReportLevel).TraversetblReportLevel(Me)
          Case GetType(tblReportPupilProvisionLevel).Name
            CType(entity, tblReportPupilProvisionLevel).TraversetblReportPupilProvisionLevel(Me)
          Case GetType(tblReportTechnique).Name
            CType(entity, tblReportTechnique).TraversetblReportTechnique(Me)
          Case GetType(tblReportTechniqueCategory).Name
            CType(entity, tblReportTechniqueCategory).TraversetblReportTechniqueCategory(Me)
          Case GetType(tblReportTechniqueLevel).Name
            CType(entity, tblReportTechniqueLevel).TraversetblReportTechniqueLevel(Me)
          Case GetType(tblResource).Name
            CType(entity, tblResource).TraversetblResource(Me)
          Case GetType(tblResourceApplication).Name
            CType(entity, tblResourceApplication).TraversetblResourceApplication(Me)
          Case GetType(tblResourceCategory).Name
            CType(entity, tblResourceCategory).TraversetblResourceCategory(Me)
          Case GetType(tblResourceGroup).Name
            CType(entity, tblResourceGroup).TraversetblResourceGroup(Me)
          Case GetType(tblResourceHireLoan).Name
            CType(entity, tblResourceHireLoan).TraversetblResourceHireLoan(Me)
          Case GetType(tblResourceHireLoanAssignment).Name
            CType(entity, tblResourceHireLoanAssignment).TraversetblResourceHireLoanAssignment(Me)
          Case GetType(tblResourceHireLoanBillingPeriod).Name
            CType(entity, tblResourceHireLoanBillingPeriod).TraversetblResourceHireLoanBillingPeriod(Me)
          Case GetType(tblResourceHireLoanRequirement).Name
            CType(entity, tblResourceHireLoanRequirement).TraversetblResourceHireLoanRequirement(Me)
          Case GetType(tblResourceLocation).Name
            CType(entity, tblResourceLocation).TraversetblResourceLocation(Me)
          Case GetType(tblResourceRepair).Name
            CType(entity, tblResourceRepair).TraversetblResourceRepair(Me)
          Case GetType(tblResourceType).Name
            CType(entity, tblResourceType).TraversetblResourceType(Me)
          Case GetType(tblReturnedReceipt).Name
            CType(entity, tblReturnedReceipt).TraversetblReturnedReceipt(Me)
          Case GetType(tblSchedule).Name
            CType(entity, tblSchedule).TraversetblSchedule(Me)
          Case GetType(tblSchool).Name
            CType(entity, tblSchool).TraversetblSchool(Me)
          Case GetType(tblSchoolBilling).Name
            CType(entity, tblSchoolBilling).TraversetblSchoolBilling(Me)
          Case GetType(tblSchoolType).Name
            CType(entity, tblSchoolType).TraversetblSchoolType(Me)
          Case GetType(tblShare).Name
            CType(entity, tblShare).TraversetblShare(Me)
          Case GetType(tblSMSLog).Name
            CType(entity, tblSMSLog).TraversetblSMSLog(Me)
          Case GetType(tblSMSReply).Name
            CType(entity, tblSMSReply).TraversetblSMSReply(Me)
          Case GetType(tblSponsor).Name
            CType(entity, tblSponsor).TraversetblSponsor(Me)
          Case GetType(tblSubject).Name
            CType(entity, tblSubject).TraversetblSubject(Me)
          Case GetType(tblSubscription).Name
            CType(entity, tblSubscription).TraversetblSubscription(Me)
          Case GetType(tblSubscriptionApplication).Name
            CType(entity, tblSubscriptionApplication).TraversetblSubscriptionApplication(Me)
          Case GetType(tblSubscriptionMember).Name
            CType(entity, tblSubscriptionMember).TraversetblSubscriptionMember(Me)
          Case GetType(tblSubscriptionMemberBillingPeriod).Name
            CType(entity, tblSubscriptionMemberBillingPeriod).TraversetblSubscriptionMemberBillingPeriod(Me)
          Case GetType(tblSubsidy).Name
            CType(entity, tblSubsidy).TraversetblSubsidy(Me)
          Case GetType(tblSummon).Name
            CType(entity, tblSummon).TraversetblSummon(Me)
          Case GetType(tblTaskResult).Name
            CType(entity, tblTaskResult).TraversetblTaskResult(Me)
          Case GetType(tblTeacher).Name
            CType(entity, tblTeacher).TraversetblTeacher(Me)
          Case GetType(tblTeacherActivity).Name
            CType(entity, tblTeacherActivity).TraversetblTeacherActivity(Me)
          Case GetType(tblTeacherContract).Name
            CType(entity, tblTeacherContract).TraversetblTeacherContract(Me)
          Case GetType(tblTeacherContractLineDetail).Name
            CType(entity, tblTeacherContractLineDetail).TraversetblTeacherContractLineDetail(Me)
          Case GetType(tblTeacherContractYear).Name
            CType(entity, tblTeacherContractYear).TraversetblTeacherContractYear(Me)
          Case GetType(tblTeacherContractYearAllowance).Name
            CType(entity, tblTeacherContractYearAllowance).TraversetblTeacherContractYearAllowance(Me)
          Case GetType(tblTeacherFTE).Name
            CType(entity, tblTeacherFTE).TraversetblTeacherFTE(Me)
          Case GetType(tblTeacherPayClaim).Name
            CType(entity, tblTeacherPayClaim).TraversetblTeacherPayClaim(Me)
          Case GetType(tblTeacherPayment).Name
            CType(entity, tblTeacherPayment).TraversetblTeacherPayment(Me)
          Case GetType(tblTeacherPayScale).Name
            CType(entity, tblTeacherPayScale).TraversetblTeacherPayScale(Me)
          Case GetType(tblTeacherQualification).Name
            CType(entity, tblTeacherQualification).TraversetblTeacherQualification(Me)
          Case GetType(tblTransType).Name
            CType(entity, tblTransType).TraversetblTransType(Me)
          Case GetType(tblUpdateLogBatch).Name
            CType(entity, tblUpdateLogBatch).TraversetblUpdateLogBatch(Me)
          Case GetType(tblUpdateLogBatchItem).Name
            CType(entity, tblUpdateLogBatchItem).TraversetblUpdateLogBatchItem(Me)
          Case GetType(tblUser).Name
            CType(entity, tblUser).TraversetblUser(Me)
          Case GetType(tblUserDataBit).Name
            CType(entity, tblUserDataBit).TraversetblUserDataBit(Me)
          Case GetType(tblUserDataInt).Name
            CType(entity, tblUserDataInt).TraversetblUserDataInt(Me)
          Case GetType(tblUserDataReal).Name
            CType(entity, tblUserDataReal).TraversetblUserDataReal(Me)
          Case GetType(tblUserDataSmallDateTime).Name
            CType(entity, tblUserDataSmallDateTime).TraversetblUserDataSmallDateTime(Me)
          Case GetType(tblUserDataText).Name
            CType(entity, tblUserDataText).TraversetblUserDataText(Me)
          Case GetType(tblUserDataValueList).Name
            CType(entity, tblUserDataValueList).TraversetblUserDataValueList(Me)
          Case GetType(tblUserField).Name
            CType(entity, tblUserField).TraversetblUserField(Me)
          Case GetType(tblUserFieldValueListItem).Name
            CType(entity, tblUserFieldValueListItem).TraversetblUserFieldValueListItem(Me)
          Case GetType(tblUserGroup).Name
            CType(entity, tblUserGroup).TraversetblUserGroup(Me)
          Case GetType(tblUserGroupRight).Name
            CType(entity, tblUserGroupRight).TraversetblUserGroupRight(Me)
          Case GetType(tblUserRight).Name
            CType(entity, tblUserRight).TraversetblUserRight(Me)
          Case GetType(tblUserTab).Name
            CType(entity, tblUserTab).TraversetblUserTab(Me)
          Case GetType(tblVATCode).Name
            CType(entity, tblVATCode).TraversetblVATCode(Me)
          Case GetType(tblVenueRoom).Name
            CType(entity, tblVenueRoom).TraversetblVenueRoom(Me)
          ' View types are dispatched the same way as tables. Each is collected once, and its own
          ' Traverse method decides which links are followed from it.
          Case GetType(vw_DebtorsLedger).Name
            CType(entity, vw_DebtorsLedger).Traversevw_DebtorsLedger(Me)
          Case GetType(vwActivityPlan).Name
            CType(entity, vwActivityPlan).TraversevwActivityPlan(Me)
          Case GetType(vwAllBillingPeriod).Name
            CType(entity, vwAllBillingPeriod).TraversevwAllBillingPeriod(Me)
          Case GetType(vwCentre).Name
            CType(entity, vwCentre).TraversevwCentre(Me)
          Case GetType(vwContactListMember).Name
            CType(entity, vwContactListMember).TraversevwContactListMember(Me)
          Case GetType(vwDebtor).Name
            CType(entity, vwDebtor).TraversevwDebtor(Me)
          Case GetType(vwGovApptPosition).Name
            CType(entity, vwGovApptPosition).TraversevwGovApptPosition(Me)
          Case GetType(vwGovernor).Name
            CType(entity, vwGovernor).TraversevwGovernor(Me)
          Case GetType(vwGovernorAppointment).Name
            CType(entity, vwGovernorAppointment).TraversevwGovernorAppointment(Me)
          Case GetType(vwGroup).Name
            CType(entity, vwGroup).TraversevwGroup(Me)
          Case GetType(vwLesson).Name
            CType(entity, vwLesson).TraversevwLesson(Me)
          Case GetType(vwMainContact).Name
            CType(entity, vwMainContact).TraversevwMainContact(Me)
          Case GetType(vwNote).Name
            CType(entity, vwNote).TraversevwNote(Me)
          Case GetType(vwOpportunity).Name
            CType(entity, vwOpportunity).TraversevwOpportunity(Me)
          Case GetType(vwPupil).Name
            CType(entity, vwPupil).TraversevwPupil(Me)
          Case GetType(vwPupilEvent).Name
            CType(entity, vwPupilEvent).TraversevwPupilEvent(Me)
          Case GetType(vwPupilGroupMembership).Name
            CType(entity, vwPupilGroupMembership).TraversevwPupilGroupMembership(Me)
          Case GetType(vwPupilLesson).Name
            CType(entity, vwPupilLesson).TraversevwPupilLesson(Me)
          Case GetType(vwPupilNote).Name
            CType(entity, vwPupilNote).TraversevwPupilNote(Me)
          Case GetType(vwPupilResourceHireLoan).Name
            CType(entity, vwPupilResourceHireLoan).TraversevwPupilResourceHireLoan(Me)
          Case GetType(vwPupilSubscription).Name
            CType(entity, vwPupilSubscription).TraversevwPupilSubscription(Me)
          Case GetType(vwPupilWaitingList).Name
            CType(entity, vwPupilWaitingList).TraversevwPupilWaitingList(Me)
          Case GetType(vwResource).Name
            CType(entity, vwResource).TraversevwResource(Me)
          Case GetType(vwResourceHireLoan).Name
            CType(entity, vwResourceHireLoan).TraversevwResourceHireLoan(Me)
          Case GetType(vwSchool).Name
            CType(entity, vwSchool).TraversevwSchool(Me)
          Case GetType(vwSession).Name
            CType(entity, vwSession).TraversevwSession(Me)
          Case GetType(vwTeacher).Name
            CType(entity, vwTeacher).TraversevwTeacher(Me)
          Case GetType(vwTeacherSession).Name
            CType(entity, vwTeacherSession).TraversevwTeacherSession(Me)
          Case GetType(vwUser).Name
            CType(entity, vwUser).TraversevwUser(Me)
        End Select
      End If
    End Sub
    ''' <summary>
    ''' Explicit interface implementation: For Each over an instance, or over it as IEnumerable(Of
    ''' Object), yields Items in collection order.
    ''' </summary>
    Private Function GetEnumerator() As IEnumerator(Of Object) Implements IEnumerable(Of Object).GetEnumerator
      Return Items.GetEnumerator()
    End Function
    ''' <summary>
    ''' Non-generic form used by late-bound and older callers. It returns the same order and data as
    ''' the generic enumerator.
    ''' </summary>
    Private Function IEnumerable_GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
      Return Items.GetEnumerator()
    End Function
  End Class

End Namespace
