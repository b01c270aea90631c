Imports System.Collections.ObjectModel
Imports System.Runtime.Serialization

Imports Tortenix.Manager.DataObject.Extensions

Namespace Models

  ''' <summary>
  ''' Collects the starting record and every record reachable from it through its child collections,
  ''' each only once. Items keeps them in the order they were first reached, so the starting record
  ''' is always first unless it was Nothing.
  ''' </summary>
  Public Class EntitiesChildIterator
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
    Public Shared Function Create(Of T)(ByVal entity As T) As EntitiesChildIterator
      Dim grid As EntitiesChildIterator = New EntitiesChildIterator()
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
    Public Shared Sub Execute(Of TFilter)(ByVal ParentIterator As EntitiesChildIterator, ByVal action As Action(Of TFilter))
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
      Dim ParentIterator As EntitiesChildIterator = EntitiesChildIterator.Create(Of TEntity)(entity)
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
          Case GetType(tblAssessment).Name
            EntitiesExtensions.TraversetblAssessment(CType(entity, tblAssessment), Me)
          Case GetType(tblAsset).Name
            EntitiesExtensions.TraversetblAsset(CType(entity, tblAsset), Me)
          Case GetType(tblAuditEntry).Name
            EntitiesExtensions.TraversetblAuditEntry(CType(entity, tblAuditEntry), Me)
          Case GetType(tblAuditEntryDetail).Name
            EntitiesExtensions.TraversetblAuditEntryDetail(CType(entity, tblAuditEntryDetail), Me)
          Case GetType(tblBank).Name
            EntitiesExtensions.TraversetblBank(CType(entity, tblBank), Me)
          Case GetType(tblBankCharge).Name
            EntitiesExtensions.TraversetblBankCharge(CType(entity, tblBankCharge), Me)
          Case GetType(tblBillingPeriod).Name
            EntitiesExtensions.TraversetblBillingPeriod(CType(entity, tblBillingPeriod), Me)
          Case GetType(tblBillingType).Name
            EntitiesExtensions.TraversetblBillingType(CType(entity, tblBillingType), Me)
          Case GetType(tblBusinessType).Name
            EntitiesExtensions.TraversetblBusinessType(CType(entity, tblBusinessType), Me)
          Case GetType(tblCalendarExcludeDate).Name
            EntitiesExtensions.TraversetblCalendarExcludeDate(CType(entity, tblCalendarExcludeDate), Me)
          Case GetType(tblCash).Name
            EntitiesExtensions.TraversetblCash(CType(entity, tblCash), Me)
          Case GetType(tblCashPaid).Name
            EntitiesExtensions.TraversetblCashPaid(CType(entity, tblCashPaid), Me)
          Case GetType(tblCashReceived).Name
            EntitiesExtensions.TraversetblCashReceived(CType(entity, tblCashReceived), Me)
          Case GetType(tblCentre).Name
            EntitiesExtensions.TraversetblCentre(CType(entity, tblCentre), Me)
          Case GetType(tblCheque).Name
            EntitiesExtensions.TraversetblCheque(CType(entity, tblCheque), Me)
          Case GetType(tblCLCredit).Name
            EntitiesExtensions.TraversetblCLCredit(CType(entity, tblCLCredit), Me)
          Case GetType(tblCLCreditLine).Name
            EntitiesExtensions.TraversetblCLCreditLine(CType(entity, tblCLCreditLine), Me)
          Case GetType(tblCLInvoice).Name
            EntitiesExtensions.TraversetblCLInvoice(CType(entity, tblCLInvoice), Me)
          Case GetType(tblCLInvoiceLine).Name
            EntitiesExtensions.TraversetblCLInvoiceLine(CType(entity, tblCLInvoiceLine), Me)
          Case GetType(tblCoachRoute).Name
            EntitiesExtensions.TraversetblCoachRoute(CType(entity, tblCoachRoute), Me)
          Case GetType(tblCoachRouteStop).Name
            EntitiesExtensions.TraversetblCoachRouteStop(CType(entity, tblCoachRouteStop), Me)
          Case GetType(tblCommittee).Name
            EntitiesExtensions.TraversetblCommittee(CType(entity, tblCommittee), Me)
          Case GetType(tblCommitteeMeeting).Name
            EntitiesExtensions.TraversetblCommitteeMeeting(CType(entity, tblCommitteeMeeting), Me)
          Case GetType(tblCommitteeMeetingAttendee).Name
            EntitiesExtensions.TraversetblCommitteeMeetingAttendee(CType(entity, tblCommitteeMeetingAttendee), Me)
          Case GetType(tblCommitteeMember).Name
            EntitiesExtensions.TraversetblCommitteeMember(CType(entity, tblCommitteeMember), Me)
          Case GetType(tblCommitteeMemberType).Name
            EntitiesExtensions.TraversetblCommitteeMemberType(CType(entity, tblCommitteeMemberType), Me)
          Case GetType(tblConfiguration).Name
            EntitiesExtensions.TraversetblConfiguration(CType(entity, tblConfiguration), Me)
          Case GetType(sysdiagram).Name
            EntitiesExtensions.Traversesysdiagram(CType(entity, sysdiagram), Me)
          Case GetType(tblAccountType).Name
            EntitiesExtensions.TraversetblAccountType(CType(entity, tblAccountType), Me)
          Case GetType(tblActivity).Name
            EntitiesExtensions.TraversetblActivity(CType(entity, tblActivity), Me)
          Case GetType(tblActivityClassification).Name
            EntitiesExtensions.TraversetblActivityClassification(CType(entity, tblActivityClassification), Me)
          Case GetType(tblActivityGroup).Name
            EntitiesExtensions.TraversetblActivityGroup(CType(entity, tblActivityGroup), Me)
          Case GetType(tblActivityPlan).Name
            EntitiesExtensions.TraversetblActivityPlan(CType(entity, tblActivityPlan), Me)
          Case GetType(tblActivityRate).Name
            EntitiesExtensions.TraversetblActivityRate(CType(entity, tblActivityRate), Me)
          Case GetType(tblActivityRateCharge).Name
            EntitiesExtensions.TraversetblActivityRateCharge(CType(entity, tblActivityRateCharge), Me)
          Case GetType(tblActivityRateRule).Name
            EntitiesExtensions.TraversetblActivityRateRule(CType(entity, tblActivityRateRule), Me)
          Case GetType(tblActivityRateRuleResult).Name
            EntitiesExtensions.TraversetblActivityRateRuleResult(CType(entity, tblActivityRateRuleResult), Me)
          Case GetType(tblActivityType).Name
            EntitiesExtensions.TraversetblActivityType(CType(entity, tblActivityType), Me)
          Case GetType(tblAllocHour).Name
            EntitiesExtensions.TraversetblAllocHour(CType(entity, tblAllocHour), Me)
          Case GetType(tblArea).Name
            EntitiesExtensions.TraversetblArea(CType(entity, tblArea), Me)
          Case GetType(tblContact).Name
            EntitiesExtensions.TraversetblContact(CType(entity, tblContact), Me)
          Case GetType(tblContactActivity).Name
            EntitiesExtensions.TraversetblContactActivity(CType(entity, tblContactActivity), Me)
          Case GetType(tblContactActivityAttachment).Name
            EntitiesExtensions.TraversetblContactActivityAttachment(CType(entity, tblContactActivityAttachment), Me)
          Case GetType(tblContactActivityAttachmentImage).Name
            EntitiesExtensions.TraversetblContactActivityAttachmentImage(CType(entity, tblContactActivityAttachmentImage), Me)
          Case GetType(tblContactActivitySharedAttachment).Name
            EntitiesExtensions.TraversetblContactActivitySharedAttachment(CType(entity, tblContactActivitySharedAttachment), Me)
          Case GetType(tblContactAssociation).Name
            EntitiesExtensions.TraversetblContactAssociation(CType(entity, tblContactAssociation), Me)
          Case GetType(tblContactCategory).Name
            EntitiesExtensions.TraversetblContactCategory(CType(entity, tblContactCategory), Me)
          Case GetType(tblContactDocument).Name
            EntitiesExtensions.TraversetblContactDocument(CType(entity, tblContactDocument), Me)
          Case GetType(tblContactList).Name
            EntitiesExtensions.TraversetblContactList(CType(entity, tblContactList), Me)
          Case GetType(tblContactListMember).Name
            EntitiesExtensions.TraversetblContactListMember(CType(entity, tblContactListMember), Me)
          Case GetType(tblContactPublishProfile).Name
            EntitiesExtensions.TraversetblContactPublishProfile(CType(entity, tblContactPublishProfile), Me)
          Case GetType(tblContractRate).Name
            EntitiesExtensions.TraversetblContractRate(CType(entity, tblContractRate), Me)
          Case GetType(tblContractRateDetail).Name
            EntitiesExtensions.TraversetblContractRateDetail(CType(entity, tblContractRateDetail), Me)
          Case GetType(tblCourse).Name
            EntitiesExtensions.TraversetblCourse(CType(entity, tblCourse), Me)
          Case GetType(tblCourseModule).Name
            EntitiesExtensions.TraversetblCourseModule(CType(entity, tblCourseModule), Me)
          Case GetType(tblCreditor).Name
            EntitiesExtensions.TraversetblCreditor(CType(entity, tblCreditor), Me)
          Case GetType(tblCreditReason).Name
            EntitiesExtensions.TraversetblCreditReason(CType(entity, tblCreditReason), Me)
          Case GetType(tblCreditTransfer).Name
            EntitiesExtensions.TraversetblCreditTransfer(CType(entity, tblCreditTransfer), Me)
          Case GetType(tblCurrentUser).Name
            EntitiesExtensions.TraversetblCurrentUser(CType(entity, tblCurrentUser), Me)
          Case GetType(tblDebitTransfer).Name
            EntitiesExtensions.TraversetblDebitTransfer(CType(entity, tblDebitTransfer), Me)
          Case GetType(tblDebtor).Name
            EntitiesExtensions.TraversetblDebtor(CType(entity, tblDebtor), Me)
          Case GetType(tblDebtorBillingAdjustment).Name
            EntitiesExtensions.TraversetblDebtorBillingAdjustment(CType(entity, tblDebtorBillingAdjustment), Me)
          Case GetType(tblDebtorPaymentInterface).Name
            EntitiesExtensions.TraversetblDebtorPaymentInterface(CType(entity, tblDebtorPaymentInterface), Me)
          Case GetType(tblDebtorPaymentInterfaceLine).Name
            EntitiesExtensions.TraversetblDebtorPaymentInterfaceLine(CType(entity, tblDebtorPaymentInterfaceLine), Me)
          Case GetType(tblDebtorRemission).Name
            EntitiesExtensions.TraversetblDebtorRemission(CType(entity, tblDebtorRemission), Me)
          Case GetType(tblDebtorsLetter).Name
            EntitiesExtensions.TraversetblDebtorsLetter(CType(entity, tblDebtorsLetter), Me)
          Case GetType(tblDepartment).Name
            EntitiesExtensions.TraversetblDepartment(CType(entity, tblDepartment), Me)
          Case GetType(tblDiary).Name
            EntitiesExtensions.TraversetblDiary(CType(entity, tblDiary), Me)
          Case GetType(tblDiaryActivity).Name
            EntitiesExtensions.TraversetblDiaryActivity(CType(entity, tblDiaryActivity), Me)
          Case GetType(tblDiaryEvent).Name
            EntitiesExtensions.TraversetblDiaryEvent(CType(entity, tblDiaryEvent), Me)
          Case GetType(tblDiaryEventActivity).Name
            EntitiesExtensions.TraversetblDiaryEventActivity(CType(entity, tblDiaryEventActivity), Me)
          Case GetType(tblDiaryPupil).Name
            EntitiesExtensions.TraversetblDiaryPupil(CType(entity, tblDiaryPupil), Me)
          Case GetType(tblDiaryTeacher).Name
            EntitiesExtensions.TraversetblDiaryTeacher(CType(entity, tblDiaryTeacher), Me)
          Case GetType(tblDiaryTeacherActivity).Name
            EntitiesExtensions.TraversetblDiaryTeacherActivity(CType(entity, tblDiaryTeacherActivity), Me)
          Case GetType(tblDiaryTeacherActivityBreak).Name
            EntitiesExtensions.TraversetblDiaryTeacherActivityBreak(CType(entity, tblDiaryTeacherActivityBreak), Me)
          Case GetType(tblDiaryUser).Name
            EntitiesExtensions.TraversetblDiaryUser(CType(entity, tblDiaryUser), Me)
          Case GetType(tblDiaryVenue).Name
            EntitiesExtensions.TraversetblDiaryVenue(CType(entity, tblDiaryVenue), Me)
          Case GetType(tblDLCredit).Name
            EntitiesExtensions.TraversetblDLCredit(CType(entity, tblDLCredit), Me)
          Case GetType(tblDLCreditLine).Name
            EntitiesExtensions.TraversetblDLCreditLine(CType(entity, tblDLCreditLine), Me)
          Case GetType(tblDLCreditLineSubmission).Name
            EntitiesExtensions.TraversetblDLCreditLineSubmission(CType(entity, tblDLCreditLineSubmission), Me)
          Case GetType(tblDLCreditSubmission).Name
            EntitiesExtensions.TraversetblDLCreditSubmission(CType(entity, tblDLCreditSubmission), Me)
          Case GetType(tblDLInvoice).Name
            EntitiesExtensions.TraversetblDLInvoice(CType(entity, tblDLInvoice), Me)
          Case GetType(tblDLInvoiceLine).Name
            EntitiesExtensions.TraversetblDLInvoiceLine(CType(entity, tblDLInvoiceLine), Me)
          Case GetType(tblDocument).Name
            EntitiesExtensions.TraversetblDocument(CType(entity, tblDocument), Me)
          Case GetType(tblDocumentVersion).Name
            EntitiesExtensions.TraversetblDocumentVersion(CType(entity, tblDocumentVersion), Me)
          Case GetType(tblEmployee).Name
            EntitiesExtensions.TraversetblEmployee(CType(entity, tblEmployee), Me)
          Case GetType(tblErrorLog).Name
            EntitiesExtensions.TraversetblErrorLog(CType(entity, tblErrorLog), Me)
          Case GetType(tblEthnicGroup).Name
            EntitiesExtensions.TraversetblEthnicGroup(CType(entity, tblEthnicGroup), Me)
          Case GetType(tblEvent).Name
            EntitiesExtensions.TraversetblEvent(CType(entity, tblEvent), Me)
          Case GetType(tblEventAddOn).Name
            EntitiesExtensions.TraversetblEventAddOn(CType(entity, tblEventAddOn), Me)
          Case GetType(tblEventCancelReason).Name
            EntitiesExtensions.TraversetblEventCancelReason(CType(entity, tblEventCancelReason), Me)
          Case GetType(tblEventCategory).Name
            EntitiesExtensions.TraversetblEventCategory(CType(entity, tblEventCategory), Me)
          Case GetType(tblEventCategoryRelationship).Name
            EntitiesExtensions.TraversetblEventCategoryRelationship(CType(entity, tblEventCategoryRelationship), Me)
          Case GetType(tblEventDelegate).Name
            EntitiesExtensions.TraversetblEventDelegate(CType(entity, tblEventDelegate), Me)
          Case GetType(tblEventDelegateAddOn).Name
            EntitiesExtensions.TraversetblEventDelegateAddOn(CType(entity, tblEventDelegateAddOn), Me)
          Case GetType(tblEventGroupBooking).Name
            EntitiesExtensions.TraversetblEventGroupBooking(CType(entity, tblEventGroupBooking), Me)
          Case GetType(tblEventInterestSource).Name
            EntitiesExtensions.TraversetblEventInterestSource(CType(entity, tblEventInterestSource), Me)
          Case GetType(tblEventLevel).Name
            EntitiesExtensions.TraversetblEventLevel(CType(entity, tblEventLevel), Me)
          Case GetType(tblEventPeriod).Name
            EntitiesExtensions.TraversetblEventPeriod(CType(entity, tblEventPeriod), Me)
          Case GetType(tblEventRelatedDocument).Name
            EntitiesExtensions.TraversetblEventRelatedDocument(CType(entity, tblEventRelatedDocument), Me)
          Case GetType(tblEventSchedule).Name
            EntitiesExtensions.TraversetblEventSchedule(CType(entity, tblEventSchedule), Me)
          Case GetType(tblEventScheduleTeacher).Name
            EntitiesExtensions.TraversetblEventScheduleTeacher(CType(entity, tblEventScheduleTeacher), Me)
          Case GetType(tblEventSection).Name
            EntitiesExtensions.TraversetblEventSection(CType(entity, tblEventSection), Me)
          Case GetType(tblEventType).Name
            EntitiesExtensions.TraversetblEventType(CType(entity, tblEventType), Me)
          Case GetType(tblExam).Name
            EntitiesExtensions.TraversetblExam(CType(entity, tblExam), Me)
          Case GetType(tblExamBoard).Name
            EntitiesExtensions.TraversetblExamBoard(CType(entity, tblExamBoard), Me)
          Case GetType(tblExpense).Name
            EntitiesExtensions.TraversetblExpense(CType(entity, tblExpense), Me)
          Case GetType(tblExternalBadDebt).Name
            EntitiesExtensions.TraversetblExternalBadDebt(CType(entity, tblExternalBadDebt), Me)
          Case GetType(tblExternalOverdueLetter).Name
            EntitiesExtensions.TraversetblExternalOverdueLetter(CType(entity, tblExternalOverdueLetter), Me)
          Case GetType(tblExternalPupil).Name
            EntitiesExtensions.TraversetblExternalPupil(CType(entity, tblExternalPupil), Me)
          Case GetType(tblExternalSyncBatch).Name
            EntitiesExtensions.TraversetblExternalSyncBatch(CType(entity, tblExternalSyncBatch), Me)
          Case GetType(tblExternalSyncBatchItem).Name
            EntitiesExtensions.TraversetblExternalSyncBatchItem(CType(entity, tblExternalSyncBatchItem), Me)
          Case GetType(tblFaculty).Name
            EntitiesExtensions.TraversetblFaculty(CType(entity, tblFaculty), Me)
          Case GetType(tblFinancialPeriod).Name
            EntitiesExtensions.TraversetblFinancialPeriod(CType(entity, tblFinancialPeriod), Me)
          Case GetType(tblFinancialYear).Name
            EntitiesExtensions.TraversetblFinancialYear(CType(entity, tblFinancialYear), Me)
          Case GetType(tblFunctionLog).Name
            EntitiesExtensions.TraversetblFunctionLog(CType(entity, tblFunctionLog), Me)
          Case GetType(tblFunding).Name
            EntitiesExtensions.TraversetblFunding(CType(entity, tblFunding), Me)
          Case GetType(tblGenre).Name
            EntitiesExtensions.TraversetblGenre(CType(entity, tblGenre), Me)
          Case GetType(tblGovApplication).Name
            EntitiesExtensions.TraversetblGovApplication(CType(entity, tblGovApplication), Me)
          Case GetType(tblGovAppointment).Name
            EntitiesExtensions.TraversetblGovAppointment(CType(entity, tblGovAppointment), Me)
          Case GetType(tblGovApptPosition).Name
            EntitiesExtensions.TraversetblGovApptPosition(CType(entity, tblGovApptPosition), Me)
          Case GetType(tblGovComposition).Name
            EntitiesExtensions.TraversetblGovComposition(CType(entity, tblGovComposition), Me)
          Case GetType(tblGovDisclosureDoc).Name
            EntitiesExtensions.TraversetblGovDisclosureDoc(CType(entity, tblGovDisclosureDoc), Me)
          Case GetType(tblGovDisclosureDocType).Name
            EntitiesExtensions.TraversetblGovDisclosureDocType(CType(entity, tblGovDisclosureDocType), Me)
          Case GetType(tblGovernor).Name
            EntitiesExtensions.TraversetblGovernor(CType(entity, tblGovernor), Me)
          Case GetType(tblGovFinishReason).Name
            EntitiesExtensions.TraversetblGovFinishReason(CType(entity, tblGovFinishReason), Me)
          Case GetType(tblGovMeeting).Name
            EntitiesExtensions.TraversetblGovMeeting(CType(entity, tblGovMeeting), Me)
          Case GetType(tblGovMeetingAttendee).Name
            EntitiesExtensions.TraversetblGovMeetingAttendee(CType(entity, tblGovMeetingAttendee), Me)
          Case GetType(tblGovPosComposition).Name
            EntitiesExtensions.TraversetblGovPosComposition(CType(entity, tblGovPosComposition), Me)
          Case GetType(tblGovPosition).Name
            EntitiesExtensions.TraversetblGovPosition(CType(entity, tblGovPosition), Me)
          Case GetType(tblGovType).Name
            EntitiesExtensions.TraversetblGovType(CType(entity, tblGovType), Me)
          Case GetType(tblGroup).Name
            EntitiesExtensions.TraversetblGroup(CType(entity, tblGroup), Me)
          Case GetType(tblGroupMember).Name
            EntitiesExtensions.TraversetblGroupMember(CType(entity, tblGroupMember), Me)
          Case GetType(tblGroupMemberBillingPeriod).Name
            EntitiesExtensions.TraversetblGroupMemberBillingPeriod(CType(entity, tblGroupMemberBillingPeriod), Me)
          Case GetType(tblGroupWaitingList).Name
            EntitiesExtensions.TraversetblGroupWaitingList(CType(entity, tblGroupWaitingList), Me)
          Case GetType(tblInterestPaid).Name
            EntitiesExtensions.TraversetblInterestPaid(CType(entity, tblInterestPaid), Me)
          Case GetType(tblInterestReceived).Name
            EntitiesExtensions.TraversetblInterestReceived(CType(entity, tblInterestReceived), Me)
          Case GetType(tblInternalBilling).Name
            EntitiesExtensions.TraversetblInternalBilling(CType(entity, tblInternalBilling), Me)
          Case GetType(tblInternalBillingLine).Name
            EntitiesExtensions.TraversetblInternalBillingLine(CType(entity, tblInternalBillingLine), Me)
          Case GetType(tblInvalidLogIn).Name
            EntitiesExtensions.TraversetblInvalidLogIn(CType(entity, tblInvalidLogIn), Me)
          Case GetType(tblInvoiceSet).Name
            EntitiesExtensions.TraversetblInvoiceSet(CType(entity, tblInvoiceSet), Me)
          Case GetType(tblJobRole).Name
            EntitiesExtensions.TraversetblJobRole(CType(entity, tblJobRole), Me)
          Case GetType(tblJournal).Name
            EntitiesExtensions.TraversetblJournal(CType(entity, tblJournal), Me)
          Case GetType(tblJournalLine).Name
            EntitiesExtensions.TraversetblJournalLine(CType(entity, tblJournalLine), Me)
          Case GetType(tblLeaveReason).Name
            EntitiesExtensions.TraversetblLeaveReason(CType(entity, tblLeaveReason), Me)
          Case GetType(tblLedgerAllocation).Name
            EntitiesExtensions.TraversetblLedgerAllocation(CType(entity, tblLedgerAllocation), Me)
          Case GetType(tblLedgerCode).Name
            EntitiesExtensions.TraversetblLedgerCode(CType(entity, tblLedgerCode), Me)
          Case GetType(tblLiveProspectu).Name
            EntitiesExtensions.TraversetblLiveProspectu(CType(entity, tblLiveProspectu), Me)
          Case GetType(tblLiveProspectusActivity).Name
            EntitiesExtensions.TraversetblLiveProspectusActivity(CType(entity, tblLiveProspectusActivity), Me)
          Case GetType(tblLiveUser).Name
            EntitiesExtensions.TraversetblLiveUser(CType(entity, tblLiveUser), Me)
          Case GetType(tblLoan).Name
            EntitiesExtensions.TraversetblLoan(CType(entity, tblLoan), Me)
          Case GetType(tblLookup).Name
            EntitiesExtensions.TraversetblLookup(CType(entity, tblLookup), Me)
          Case GetType(tblMedia).Name
            EntitiesExtensions.TraversetblMedia(CType(entity, tblMedia), Me)
          Case GetType(tblMediaType).Name
            EntitiesExtensions.TraversetblMediaType(CType(entity, tblMediaType), Me)
          Case GetType(tblNTC).Name
            EntitiesExtensions.TraversetblNTC(CType(entity, tblNTC), Me)
          Case GetType(tblNTD).Name
            EntitiesExtensions.TraversetblNTD(CType(entity, tblNTD), Me)
          Case GetType(tblOfstedGrade).Name
            EntitiesExtensions.TraversetblOfstedGrade(CType(entity, tblOfstedGrade), Me)
          Case GetType(tblOfstedInspection).Name
            EntitiesExtensions.TraversetblOfstedInspection(CType(entity, tblOfstedInspection), Me)
          Case GetType(tblOnlineApplication).Name
            EntitiesExtensions.TraversetblOnlineApplication(CType(entity, tblOnlineApplication), Me)
          Case GetType(tblOnlineApplicationAddOn).Name
            EntitiesExtensions.TraversetblOnlineApplicationAddOn(CType(entity, tblOnlineApplicationAddOn), Me)
          Case GetType(tblOnlineApplicationLine).Name
            EntitiesExtensions.TraversetblOnlineApplicationLine(CType(entity, tblOnlineApplicationLine), Me)
          Case GetType(tblOnlineApplicationLineConsent).Name
            EntitiesExtensions.TraversetblOnlineApplicationLineConsent(CType(entity, tblOnlineApplicationLineConsent), Me)
          Case GetType(tblOnlineTuition).Name
            EntitiesExtensions.TraversetblOnlineTuition(CType(entity, tblOnlineTuition), Me)
          Case GetType(tblOnlineTuitionLine).Name
            EntitiesExtensions.TraversetblOnlineTuitionLine(CType(entity, tblOnlineTuitionLine), Me)
          Case GetType(tblOpportunity).Name
            EntitiesExtensions.TraversetblOpportunity(CType(entity, tblOpportunity), Me)
          Case GetType(tblOpportunityLine).Name
            EntitiesExtensions.TraversetblOpportunityLine(CType(entity, tblOpportunityLine), Me)
          Case GetType(tblParameterAccounting).Name
            EntitiesExtensions.TraversetblParameterAccounting(CType(entity, tblParameterAccounting), Me)
          Case GetType(tblParameterEducation).Name
            EntitiesExtensions.TraversetblParameterEducation(CType(entity, tblParameterEducation), Me)
          Case GetType(tblParameterEvent).Name
            EntitiesExtensions.TraversetblParameterEvent(CType(entity, tblParameterEvent), Me)
          Case GetType(tblParameterFinance).Name
            EntitiesExtensions.TraversetblParameterFinance(CType(entity, tblParameterFinance), Me)
          Case GetType(tblParameterPortal).Name
            EntitiesExtensions.TraversetblParameterPortal(CType(entity, tblParameterPortal), Me)
          Case GetType(tblParent).Name
            EntitiesExtensions.TraversetblParent(CType(entity, tblParent), Me)
          Case GetType(tblPayScale).Name
            EntitiesExtensions.TraversetblPayScale(CType(entity, tblPayScale), Me)
          Case GetType(tblPayScalePoint).Name
            EntitiesExtensions.TraversetblPayScalePoint(CType(entity, tblPayScalePoint), Me)
          Case GetType(tblPayslip).Name
            EntitiesExtensions.TraversetblPayslip(CType(entity, tblPayslip), Me)
          Case GetType(tblPayslipLine).Name
            EntitiesExtensions.TraversetblPayslipLine(CType(entity, tblPayslipLine), Me)
          Case GetType(tblPayslipSubLine).Name
            EntitiesExtensions.TraversetblPayslipSubLine(CType(entity, tblPayslipSubLine), Me)
          Case GetType(tblProduct).Name
            EntitiesExtensions.TraversetblProduct(CType(entity, tblProduct), Me)
          Case GetType(tblProductGroup).Name
            EntitiesExtensions.TraversetblProductGroup(CType(entity, tblProductGroup), Me)
          Case GetType(tblProspectu).Name
            EntitiesExtensions.TraversetblProspectu(CType(entity, tblProspectu), Me)
          Case GetType(tblProvision).Name
            EntitiesExtensions.TraversetblProvision(CType(entity, tblProvision), Me)
          Case GetType(tblProvisionPeriod).Name
            EntitiesExtensions.TraversetblProvisionPeriod(CType(entity, tblProvisionPeriod), Me)
          Case GetType(tblProvisionType).Name
            EntitiesExtensions.TraversetblProvisionType(CType(entity, tblProvisionType), Me)
          Case GetType(tblPublishError).Name
            EntitiesExtensions.TraversetblPublishError(CType(entity, tblPublishError), Me)
          Case GetType(tblPupil).Name
            EntitiesExtensions.TraversetblPupil(CType(entity, tblPupil), Me)
          Case GetType(tblPupilApplication).Name
            EntitiesExtensions.TraversetblPupilApplication(CType(entity, tblPupilApplication), Me)
          Case GetType(tblPupilAttendance).Name
            EntitiesExtensions.TraversetblPupilAttendance(CType(entity, tblPupilAttendance), Me)
          Case GetType(tblPupilBillingPeriod).Name
            EntitiesExtensions.TraversetblPupilBillingPeriod(CType(entity, tblPupilBillingPeriod), Me)
          Case GetType(tblPupilCourseTuition).Name
            EntitiesExtensions.TraversetblPupilCourseTuition(CType(entity, tblPupilCourseTuition), Me)
          Case GetType(tblPupilPath).Name
            EntitiesExtensions.TraversetblPupilPath(CType(entity, tblPupilPath), Me)
          Case GetType(tblPupilProvision).Name
            EntitiesExtensions.TraversetblPupilProvision(CType(entity, tblPupilProvision), Me)
          Case GetType(tblPupilSchool).Name
            EntitiesExtensions.TraversetblPupilSchool(CType(entity, tblPupilSchool), Me)
          Case GetType(tblPupilTuition).Name
            EntitiesExtensions.TraversetblPupilTuition(CType(entity, tblPupilTuition), Me)
          Case GetType(tblPupilTuitionCredit).Name
            EntitiesExtensions.TraversetblPupilTuitionCredit(CType(entity, tblPupilTuitionCredit), Me)
          Case GetType(tblPupilTuitionDetail).Name
            EntitiesExtensions.TraversetblPupilTuitionDetail(CType(entity, tblPupilTuitionDetail), Me)
          Case GetType(tblPupilWaitingList).Name
            EntitiesExtensions.TraversetblPupilWaitingList(CType(entity, tblPupilWaitingList), Me)
          Case GetType(tblQuote).Name
            EntitiesExtensions.TraversetblQuote(CType(entity, tblQuote), Me)
          Case GetType(tblQuoteLine).Name
            EntitiesExtensions.TraversetblQuoteLine(CType(entity, tblQuoteLine), Me)
          Case GetType(tblRegisterKey).Name
            EntitiesExtensions.TraversetblRegisterKey(CType(entity, tblRegisterKey), Me)
          Case GetType(tblRelationshipType).Name
            EntitiesExtensions.TraversetblRelationshipType(CType(entity, tblRelationshipType), Me)
          Case GetType(tblRemission).Name
            EntitiesExtensions.TraversetblRemission(CType(entity, tblRemission), Me)
          Case GetType(tblRemissionScale).Name
            EntitiesExtensions.TraversetblRemissionScale(CType(entity, tblRemissionScale), Me)
          Case GetType(tblRepairer).Name
            EntitiesExtensions.TraversetblRepairer(CType(entity, tblRepairer), Me)
          Case GetType(tblReportComment).Name
            EntitiesExtensions.TraversetblReportComment(CType(entity, tblReportComment), Me)
          Case GetType(tblReportCommentCategory).Name
            EntitiesExtensions.TraversetblReportCommentCategory(CType(entity, tblReportCommentCategory), Me)
          Case GetType(tblReportDiscipline).Name
            EntitiesExtensions.TraversetblReportDiscipline(CType(entity, tblReportDiscipline), Me)
          Case GetType(tblReportDisciplineComment).Name
            EntitiesExtensions.TraversetblReportDisciplineComment(CType(entity, tblReportDisciplineComment), Me)
          Case GetType(tblReportDisciplineTechnique).Name
            EntitiesExtensions.TraversetblReportDisciplineTechnique(CType(entity, tblReportDisciplineTechnique), Me)
          Case GetType(tblReportLevel).Name
            EntitiesExtensions.TraversetblReportLevel(CType(entity, tblReportLevel), Me)
          Case GetType(tblReportPupilProvisionLevel).Name
            EntitiesExtensions.TraversetblReportPupilProvisionLevel(CType(entity, tblReportPupilProvisionLevel), Me)
          Case GetType(tblReportTechnique).Name
            EntitiesExtensions.TraversetblReportTechnique(CType(entity, tblReportTechnique), Me)
          Case GetType(tblReportTechniqueCategory).Name
            EntitiesExtensions.TraversetblReportTechniqueCategory(CType(entity, tblReportTechniqueCategory), Me)
          Case GetType(tblReportTechniqueLevel).Name
            EntitiesExtensions.TraversetblReportTechniqueLevel(CType(entity, tblReportTechniqueLevel), Me)
          Case GetType(tblResource).Name
            EntitiesExtensions.TraversetblResource(CType(entity, tblResource), Me)
          Case GetType(tblResourceApplication).Name
            EntitiesExtensions.TraversetblResourceApplication(CType(entity, tblResourceApplication), Me)
          Case GetType(tblResourceCategory).Name
            EntitiesExtensions.TraversetblResourceCategory(CType(entity, tblResourceCategory), Me)
          Case GetType(tblResourceGroup).Name
            EntitiesExtensions.TraversetblResourceGroup(CType(entity, tblResourceGroup), Me)
          Case GetType(tblResourceHireLoan).Name
            EntitiesExtensions.TraversetblResourceHireLoan(CType(entity, tblResourceHireLoan), Me)
          Case GetType(tblResourceHireLoanAssignment).Name
            EntitiesExtensions.TraversetblResourceHireLoanAssignment(CType(entity, tblResourceHireLoanAssignment), Me)
          Case GetType(tblResourceHireLoanBillingPeriod).Name
            EntitiesExtensions.TraversetblResourceHireLoanBillingPeriod(CType(entity, tblResourceHireLoanBillingPeriod), Me)
          Case GetType(tblResourceHireLoanRequirement).Name
            EntitiesExtensions.TraversetblResourceHireLoanRequirement(CType(entity, tblResourceHireLoanRequirement), Me)
          Case GetType(tblResourceLocation).Name
            EntitiesExtensions.TraversetblResourceLocation(CType(entity, tblResourceLocation), Me)
          Case GetType(tblResourceRepair).Name
            EntitiesExtensions.TraversetblResourceRepair(CType(entity, tblResourceRepair), Me)
          Case GetType(tblResourceType).Name
            EntitiesExtensions.TraversetblResourceType(CType(entity, tblResourceType), Me)
          Case GetType(tblReturnedReceipt).Name
            EntitiesExtensions.TraversetblReturnedReceipt(CType(entity, tblReturnedReceipt), Me)
          Case GetType(tblSchedule).Name
            EntitiesExtensions.TraversetblSchedule(CType(entity, tblSchedule), Me)
          Case GetType(tblSchool).Name
            EntitiesExtensions.TraversetblSchool(CType(entity, tblSchool), Me)
          Case GetType(tblSchoolBilling).Name
            EntitiesExtensions.TraversetblSchoolBilling(CType(entity, tblSchoolBilling), Me)
          Case GetType(tblSchoolType).Name
            EntitiesExtensions.TraversetblSchoolType(CType(entity, tblSchoolType), Me)
          Case GetType(tblShare).Name
            EntitiesExtensions.TraversetblShare(CType(entity, tblShare), Me)
          Case GetType(tblSMSLog).Name
            EntitiesExtensions.TraversetblSMSLog(CType(entity, tblSMSLog), Me)
          Case GetType(tblSMSReply).Name
            EntitiesExtensions.TraversetblSMSReply(CType(entity, tblSMSReply), Me)
          Case GetType(tblSponsor).Name
            EntitiesExtensions.TraversetblSponsor(CType(entity, tblSponsor), Me)
          Case GetType(tblSubject).Name
            EntitiesExtensions.TraversetblSubject(CType(entity, tblSubject), Me)
          Case GetType(tblSubscription).Name
            EntitiesExtensions.TraversetblSubscription(CType(entity, tblSubscription), Me)
          Case GetType(tblSubscriptionApplication).Name
            EntitiesExtensions.TraversetblSubscriptionApplication(CType(entity, tblSubscriptionApplication), Me)
          Case GetType(tblSubscriptionMember).Name
            EntitiesExtensions.TraversetblSubscriptionMember(CType(entity, tblSubscriptionMember), Me)
          Case GetType(tblSubscriptionMemberBillingPeriod).Name
            EntitiesExtensions.TraversetblSubscriptionMemberBillingPeriod(CType(entity, tblSubscriptionMemberBillingPeriod), Me)
          Case GetType(tblSubsidy).Name
            EntitiesExtensions.TraversetblSubsidy(CType(entity, tblSubsidy), Me)
          Case GetType(tblSummon).Name
            EntitiesExtensions.TraversetblSummon(CType(entity, tblSummon), Me)
          Case GetType(tblTaskResult).Name
            EntitiesExtensions.TraversetblTaskResult(CType(entity, tblTaskResult), Me)
          Case GetType(tblTeacher).Name
            EntitiesExtensions.TraversetblTeacher(CType(entity, tblTeacher), Me)
          Case GetType(tblTeacherActivity).Name
            EntitiesExtensions.TraversetblTeacherActivity(CType(entity, tblTeacherActivity), Me)
          Case GetType(tblTeacherContract).Name
            EntitiesExtensions.TraversetblTeacherContract(CType(entity, tblTeacherContract), Me)
          Case GetType(tblTeacherContractLineDetail).Name
            EntitiesExtensions.TraversetblTeacherContractLineDetail(CType(entity, tblTeacherContractLineDetail), Me)
          Case GetType(tblTeacherContractYear).Name
            EntitiesExtensions.TraversetblTeacherContractYear(CType(entity, tblTeacherContractYear), Me)
          Case GetType(tblTeacherContractYearAllowance).Name
            EntitiesExtensions.TraversetblTeacherContractYearAllowance(CType(entity, tblTeacherContractYearAllowance), Me)
          Case GetType(tblTeacherFTE).Name
            EntitiesExtensions.TraversetblTeacherFTE(CType(entity, tblTeacherFTE), Me)
          Case GetType(tblTeacherPayClaim).Name
            EntitiesExtensions.TraversetblTeacherPayClaim(CType(entity, tblTeacherPayClaim), Me)
          Case GetType(tblTeacherPayment).Name
            EntitiesExtensions.TraversetblTeacherPayment(CType(entity, tblTeacherPayment), Me)
          Case GetType(tblTeacherPayScale).Name
            EntitiesExtensions.TraversetblTeacherPayScale(CType(entity, tblTeacherPayScale), Me)
          Case GetType(tblTeacherQualification).Name
            EntitiesExtensions.TraversetblTeacherQualification(CType(entity, tblTeacherQualification), Me)
          Case GetType(tblTransType).Name
            EntitiesExtensions.TraversetblTransType(CType(entity, tblTransType), Me)
          Case GetType(tblUpdateLogBatch).Name
            EntitiesExtensions.TraversetblUpdateLogBatch(CType(entity, tblUpdateLogBatch), Me)
          Case GetType(tblUpdateLogBatchItem).Name
            EntitiesExtensions.TraversetblUpdateLogBatchItem(CType(entity, tblUpdateLogBatchItem), Me)
          Case GetType(tblUser).Name
            EntitiesExtensions.TraversetblUser(CType(entity, tblUser), Me)
          Case GetType(tblUserDataBit).Name
            EntitiesExtensions.TraversetblUserDataBit(CType(entity, tblUserDataBit), Me)
          Case GetType(tblUserDataInt).Name
            EntitiesExtensions.TraversetblUserDataInt(CType(entity, tblUserDataInt), Me)
          Case GetType(tblUserDataReal).Name
            EntitiesExtensions.TraversetblUserDataReal(CType(entity, tblUserDataReal), Me)
          Case GetType(tblUserDataSmallDateTime).Name
            EntitiesExtensions.TraversetblUserDataSmallDateTime(CType(entity, tblUserDataSmallDateTime), Me)
          Case GetType(tblUserDataText).Name
            EntitiesExtensions.TraversetblUserDataText(CType(entity, tblUserDataText), Me)
          Case GetType(tblUserDataValueList).Name
            EntitiesExtensions.TraversetblUserDataValueList(CType(entity, tblUserDataValueList), Me)
          Case GetType(tblUserField).Name
            EntitiesExtensions.TraversetblUserField(CType(entity, tblUserField), Me)
          Case GetType(tblUserFieldValueListItem).Name
            EntitiesExtensions.TraversetblUserFieldValueListItem(CType(entity, tblUserFieldValueListItem), Me)
          Case GetType(tblUserGroup).Name
            EntitiesExtensions.TraversetblUserGroup(CType(entity, tblUserGroup), Me)
          Case GetType(tblUserGroupRight).Name
            EntitiesExtensions.TraversetblUserGroupRight(CType(entity, tblUserGroupRight), Me)
          Case GetType(tblUserRight).Name
            EntitiesExtensions.TraversetblUserRight(CType(entity, tblUserRight), Me)
          Case GetType(tblUserTab).Name
            EntitiesExtensions.TraversetblUserTab(CType(entity, tblUserTab), Me)
          Case GetType(tblVATCode).Name
            EntitiesExtensions.TraversetblVATCode(CType(entity, tblVATCode), Me)
          Case GetType(tblVenueRoom).Name
            EntitiesExtensions.TraversetblVenueRoom(CType(entity, tblVenueRoom), Me)
          Case GetType(vw_DebtorsLedger).Name
            EntitiesExtensions.Traversevw_DebtorsLedger(CType(entity, vw_DebtorsLedger), Me)
          Case GetType(vwActivityPlan).Name
            EntitiesExtensions.TraversevwActivityPlan(CType(entity, vwActivityPlan), Me)
          Case GetType(vwAllBillingPeriod).Name
            EntitiesExtensions.TraversevwAllBillingPeriod(CType(entity, vwAllBillingPeriod), Me)
          Case GetType(vwCentre).Name
            EntitiesExtensions.TraversevwCentre(CType(entity, vwCentre), Me)
          Case GetType(vwContactListMember).Name
            EntitiesExtensions.TraversevwContactListMember(CType(entity, vwContactListMember), Me)
          Case GetType(vwDebtor).Name
            EntitiesExtensions.TraversevwDebtor(CType(entity, vwDebtor), Me)
          Case GetType(vwGovApptPosition).Name
            EntitiesExtensions.TraversevwGovApptPosition(CType(entity, vwGovApptPosition), Me)
          Case GetType(vwGovernor).Name
            EntitiesExtensions.TraversevwGovernor(CType(entity, vwGovernor), Me)
          Case GetType(vwGovernorAppointment).Name
            EntitiesExtensions.TraversevwGovernorAppointment(CType(entity, vwGovernorAppointment), Me)
          Case GetType(vwGroup).Name
            EntitiesExtensions.TraversevwGroup(CType(entity, vwGroup), Me)
          Case GetType(vwLesson).Name
            EntitiesExtensions.TraversevwLesson(CType(entity, vwLesson), Me)
          Case GetType(vwMainContact).Name
            EntitiesExtensions.TraversevwMainContact(CType(entity, vwMainContact), Me)
          Case GetType(vwNote).Name
            EntitiesExtensions.TraversevwNote(CType(entity, vwNote), Me)
          Case GetType(vwOpportunity).Name
            EntitiesExtensions.TraversevwOpportunity(CType(entity, vwOpportunity), Me)
          Case GetType(vwPupil).Name
            EntitiesExtensions.TraversevwPupil(CType(entity, vwPupil), Me)
          Case GetType(vwPupilEvent).Name
            EntitiesExtensions.TraversevwPupilEvent(CType(entity, vwPupilEvent), Me)
          Case GetType(vwPupilGroupMembership).Name
            EntitiesExtensions.TraversevwPupilGroupMembership(CType(entity, vwPupilGroupMembership), Me)
          Case GetType(vwPupilLesson).Name
            EntitiesExtensions.TraversevwPupilLesson(CType(entity, vwPupilLesson), Me)
          Case GetType(vwPupilNote).Name
            EntitiesExtensions.TraversevwPupilNote(CType(entity, vwPupilNote), Me)
          Case GetType(vwPupilResourceHireLoan).Name
            EntitiesExtensions.TraversevwPupilResourceHireLoan(CType(entity, vwPupilResourceHireLoan), Me)
          Case GetType(vwPupilSubscription).Name
            EntitiesExtensions.TraversevwPupilSubscription(CType(entity, vwPupilSubscription), Me)
          Case GetType(vwPupilWaitingList).Name
            EntitiesExtensions.TraversevwPupilWaitingList(CType(entity, vwPupilWaitingList), Me)
          Case GetType(vwResource).Name
            EntitiesExtensions.TraversevwResource(CType(entity, vwResource), Me)
          Case GetType(vwResourceHireLoan).Name
            EntitiesExtensions.TraversevwResourceHireLoan(CType(entity, vwResourceHireLoan), Me)
          Case GetType(vwSchool).Name
            EntitiesExtensions.TraversevwSchool(CType(entity, vwSchool), Me)
          Case GetType(vwSession).Name
            EntitiesExtensions.TraversevwSession(CType(entity, vwSession), Me)
          Case GetType(vwTeacher).Name
            EntitiesExtensions.TraversevwTeacher(CType(entity, vwTeacher), Me)
          Case GetType(vwTeacherSession).Name
            EntitiesExtensions.TraversevwTeacherSession(CType(entity, vwTeacherSession), Me)
          Case GetType(vwUser).Name
            EntitiesExtensions.TraversevwUser(CType(entity, vwUser), Me)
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
