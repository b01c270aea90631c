' Walks one level of child collections for a set of entity types and hands each child to an
' EntitiesChildIterator. Each Traverse method takes a parent entity and a visitor. It checks each
' of the parent's child collections for Nothing, then calls visitor.Visit once per element, in the
' order the blocks are written. The parent itself is never passed to Visit here, and no state is
' kept between calls, so the methods can be called in any order. Methods with empty bodies make no
' calls, so for those types the visitor receives nothing from this side.
Namespace Models
Partial Public Class EntitiesExtensions

  ''' <summary>
  ''' Walks twenty-two invoice collections, from activity rate rule results first to invoice lines
  ''' last. A visitor that records order sees exactly this sequence, and moving a block changes it.
  ''' A Nothing entity fails with NullReferenceException on the first property read.
  ''' </summary>
  Public Shared Sub TraversetblDLInvoice(entity As tblDLInvoice, visitor As EntitiesChildIterator)

    ' A Nothing collection is skipped rather than iterated, because For Each over Nothing would
    ' throw. An empty collection simply produces no Visit calls. Every block below follows this
    ' same pattern.
    If entity.tblActivityRateRuleResults IsNot Nothing Then
      For Each child As tblActivityRateRuleResult In entity.tblActivityRateRuleResults
        visitor.Visit(child)
      Next
    End If

    If entity.tblDebtorsLetters IsNot Nothing Then
      For Each child As tblDebtorsLetter In entity.tblDebtorsLetters
        visitor.Visit(child)
      Next
    End If

    If entity.tblDLCreditSubmissions IsNot Nothing Then
      For Each child As tblDLCreditSubmission In entity.tblDLCreditSubmissions
        visitor.Visit(child)
      Next
    End If

    ' Group member billing periods reach the invoice through two separate collections, by sponsor
    ' invoice and by own invoice. Both are walked and nothing here filters repeats, so a period
    ' held in both collections gets two Visit calls.
    If entity.tblGroupMemberBillingPeriodBySponsorInvoiceTransID IsNot Nothing Then
      For Each child As tblGroupMemberBillingPeriod In entity.tblGroupMemberBillingPeriodBySponsorInvoiceTransID
        visitor.Visit(child)
      Next
    End If

    ' This is the second collection of the same child type as the block above. Its elements are
    ' visited only after all of the sponsor-side ones.
    If entity.tblGroupMemberBillingPeriodByInvoiceTransID IsNot Nothing Then
      For Each child As tblGroupMemberBillingPeriod In entity.tblGroupMemberBillingPeriodByInvoiceTransID
        visitor.Visit(child)
      Next
    End If

    If entity.tblOnlineTuitions IsNot Nothing Then
      For Each child As tblOnlineTuition In entity.tblOnlineTuitions
        visitor.Visit(child)
      Next
    End If

    If entity.tblPupilApplications IsNot Nothing Then
      For Each child As tblPupilApplication In entity.tblPupilApplications
        visitor.Visit(child)
      Next
    End If

    If entity.tblPupilTuitionCredits IsNot Nothing Then
      For Each child As tblPupilTuitionCredit In entity.tblPupilTuitionCredits
        visitor.Visit(child)
      Next
    End If

    If entity.tblQuotes IsNot Nothing Then
      For Each child As tblQuote In entity.tblQuotes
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

    If entity.tblSchoolBillings IsNot Nothing Then
      For Each child As tblSchoolBilling In entity.tblSchoolBillings
        visitor.Visit(child)
      Next
    End If

    ' Subscription applications also come in two collections, by invoice first and then by sponsor
    ' invoice. An application present in both is visited once from each.
    If entity.tblSubscriptionApplicationByInvoiceTransID IsNot Nothing Then
      For Each child As tblSubscriptionApplication In entity.tblSubscriptionApplicationByInvoiceTransID
        visitor.Visit(child)
      Next
    End If

    If entity.tblSubscriptionApplicationBySponsorInvoiceTransID IsNot Nothing Then
      For Each child As tblSubscriptionApplication In entity.tblSubscriptionApplicationBySponsorInvoiceTransID
        visitor.Visit(child)
      Next
    End If

    ' Subscription member billing periods repeat the invoice-then-sponsor pairing. This order is
    ' the reverse of the group member periods above, which visit sponsor first.
    If entity.tblSubscriptionMemberBillingPeriodByInvoiceTransID IsNot Nothing Then
      For Each child As tblSubscriptionMemberBillingPeriod In entity.tblSubscriptionMemberBillingPeriodByInvoiceTransID
        visitor.Visit(child)
      Next
    End If

    If entity.tblSubscriptionMemberBillingPeriodBySponsorInvoiceTransID IsNot Nothing Then
      For Each child As tblSubscriptionMemberBillingPeriod In entity.tblSubscriptionMemberBillingPeriodBySponsorInvoiceTransID
        visitor.Visit(child)
      Next
    End If

    If entity.tblEventDelegates IsNot Nothing Then
      For Each child As tblEventDelegate In entity.tblEventDelegates
        visitor.Visit(child)
      Next
    End If

    ' Pupil billing periods are reached by invoice and then by subsidy invoice. A period whose
    ' invoice and subsidy invoice are both this invoice appears in both collections and is visited
    ' twice.
    If entity.tblPupilBillingPeriodByInvoiceTransID IsNot Nothing Then
      For Each child As tblPupilBillingPeriod In entity.tblPupilBillingPeriodByInvoiceTransID
        visitor.Visit(child)
      Next
    End If

    If entity.tblPupilBillingPeriodBySubsidyInvoiceTransID IsNot Nothing Then
      For Each child As tblPupilBillingPeriod In entity.tblPupilBillingPeriodBySubsidyInvoiceTransID
        visitor.Visit(child)
      Next
    End If

    If entity.tblDLCredits IsNot Nothing Then
      For Each child As tblDLCredit In entity.tblDLCredits
        visitor.Visit(child)
      Next
    End If

    If entity.tblDebtorBillingAdjustments IsNot Nothing Then
      For Each child As tblDebtorBillingAdjustment In entity.tblDebtorBillingAdjustments
        visitor.Visit(child)
      Next
    End If

    ' Invoice lines are visited last, after credits and debtor billing adjustments.
    If entity.tblDLInvoiceLines IsNot Nothing Then
      For Each child As tblDLInvoiceLine In entity.tblDLInvoiceLines
        visitor.Visit(child)
      Next
    End If

  End Sub

  ''' <summary>
  ''' An invoice line exposes no collections to walk, so the visitor receives nothing here. The walk
  ''' from an invoice stops at its lines.
  ''' </summary>
  Public Shared Sub TraversetblDLInvoiceLine(entity As tblDLInvoiceLine, visitor As EntitiesChildIterator)

  End Sub

  ''' <summary>
  ''' Document versions are visited before event related documents. Event related documents are also
  ''' walked from TraversetblEvent, so one record can be handed to a visitor once for each parent it
  ''' is traversed from.
  ''' </summary>
  Public Shared Sub TraversetblDocument(entity As tblDocument, visitor As EntitiesChildIterator)

    If entity.tblDocumentVersions IsNot Nothing Then
      For Each child As tblDocumentVersion In entity.tblDocumentVersions
        visitor.Visit(child)
      Next
    End If

    If entity.tblEventRelatedDocuments IsNot Nothing Then
      For Each child As tblEventRelatedDocument In entity.tblEventRelatedDocuments
        visitor.Visit(child)
      Next
    End If

  End Sub

  ''' <summary>
  ''' A version has no child collections here, so no Visit calls are made.
  ''' </summary>
  Public Shared Sub TraversetblDocumentVersion(entity As tblDocumentVersion, visitor As EntitiesChildIterator)

  End Sub

  ''' <summary>
  ''' Employees, error logs and the other empty-bodied methods below make no calls. They leave the
  ''' visitor untouched.
  ''' </summary>
  Public Shared Sub TraversetblEmployee(entity As tblEmployee, visitor As EntitiesChildIterator)

  End Sub

  Public Shared Sub TraversetblErrorLog(entity As tblErrorLog, visitor As EntitiesChildIterator)

  End Sub

  ''' <summary>
  ''' Online tuition lines come first, then governors, then pupils. Each list is visited in its own
  ''' collection order.
  ''' </summary>
  Public Shared Sub TraversetblEthnicGroup(entity As tblEthnicGroup, visitor As EntitiesChildIterator)

    If entity.tblOnlineTuitionLines IsNot Nothing Then
      For Each child As tblOnlineTuitionLine In entity.tblOnlineTuitionLines
        visitor.Visit(child)
      Next
    End If

    If entity.tblGovernors IsNot Nothing Then
      For Each child As tblGovernor In entity.tblGovernors
        visitor.Visit(child)
      Next
    End If

    If entity.tblPupils IsNot Nothing Then
      For Each child As tblPupil In entity.tblPupils
        visitor.Visit(child)
      Next
    End If

  End Sub

  ''' <summary>
  ''' Category relationships, related documents and schedules are visited in that order. The first
  ''' two are also visited from TraversetblEventCategory and TraversetblDocument respectively.
  ''' </summary>
  Public Shared Sub TraversetblEvent(entity As tblEvent, visitor As EntitiesChildIterator)

    If entity.tblEventCategoryRelationships IsNot Nothing Then
      For Each child As tblEventCategoryRelationship In entity.tblEventCategoryRelationships
        visitor.Visit(child)
      Next
    End If

    If entity.tblEventRelatedDocuments IsNot Nothing Then
      For Each child As tblEventRelatedDocument In entity.tblEventRelatedDocuments
        visitor.Visit(child)
      Next
    End If

    If entity.tblEventSchedules IsNot Nothing Then
      For Each child As tblEventSchedule In entity.tblEventSchedules
        visitor.Visit(child)
      Next
    End If

  End Sub

  ''' <summary>
  ''' Delegate add-ons visited here are also reachable from TraversetblEventDelegate. The online
  ''' application add-ons follow them.
  ''' </summary>
  Public Shared Sub TraversetblEventAddOn(entity As tblEventAddOn, visitor As EntitiesChildIterator)

    If entity.tblEventDelegateAddOns IsNot Nothing Then
      For Each child As tblEventDelegateAddOn In entity.tblEventDelegateAddOns
        visitor.Visit(child)
      Next
    End If

    If entity.tblOnlineApplicationAddOns IsNot Nothing Then
      For Each child As tblOnlineApplicationAddOn In entity.tblOnlineApplicationAddOns
        visitor.Visit(child)
      Next
    End If

  End Sub

  ''' <summary>
  ''' The schedules that share a cancel reason are visited one by one. The same schedules are also
  ''' reachable from their event.
  ''' </summary>
  Public Shared Sub TraversetblEventCancelReason(entity As tblEventCancelReason, visitor As EntitiesChildIterator)

    If entity.tblEventSchedules IsNot Nothing Then
      For Each child As tblEventSchedule In entity.tblEventSchedules
        visitor.Visit(child)
      Next
    End If

  End Sub

  ''' <summary>
  ''' Only the relationship rows are visited, not the events at their other end.
  ''' </summary>
  Public Shared Sub TraversetblEventCategory(entity As tblEventCategory, visitor As EntitiesChildIterator)

    If entity.tblEventCategoryRelationships IsNot Nothing Then
      For Each child As tblEventCategoryRelationship In entity.tblEventCategoryRelationships
        visitor.Visit(child)
      Next
    End If

  End Sub

  ''' <summary>
  ''' Relationship rows have no collections walked here.
  ''' </summary>
  Public Shared Sub TraversetblEventCategoryRelationship(entity As tblEventCategoryRelationship, visitor As EntitiesChildIterator)

  End Sub

  ''' <summary>
  ''' A delegate's add-ons are its only walked children. Schedules list both delegates and add-ons,
  ''' so an add-on can be reached from either side.
  ''' </summary>
  Public Shared Sub TraversetblEventDelegate(entity As tblEventDelegate, visitor As EntitiesChildIterator)

    If entity.tblEventDelegateAddOns IsNot Nothing Then
      For Each child As tblEventDelegateAddOn In entity.tblEventDelegateAddOns
        visitor.Visit(child)
      Next
    End If

  End Sub

  Public Shared Sub TraversetblEventDelegateAddOn(entity As tblEventDelegateAddOn, visitor As EntitiesChildIterator)

  End Sub

  Public Shared Sub TraversetblEventGroupBooking(entity As tblEventGroupBooking, visitor As EntitiesChildIterator)

  End Sub

  ''' <summary>
  ''' Delegates are visited before online application lines. A delegate can also be reached through
  ''' TraversetblEventSchedule and TraversetblDLInvoice.
  ''' </summary>
  Public Shared Sub TraversetblEventInterestSource(entity As tblEventInterestSource, visitor As EntitiesChildIterator)

    If entity.tblEventDelegates IsNot Nothing Then
      For Each child As tblEventDelegate In entity.tblEventDelegates
        visitor.Visit(child)
      Next
    End If

    If entity.tblOnlineApplicationLines IsNot Nothing Then
      For Each child As tblOnlineApplicationLine In entity.tblOnlineApplicationLines
        visitor.Visit(child)
      Next
    End If

  End Sub

  ''' <summary>
  ''' Events are grouped by level here. Each event is visited once per level it is listed under.
  ''' </summary>
  Public Shared Sub TraversetblEventLevel(entity As tblEventLevel, visitor As EntitiesChildIterator)

    If entity.tblEvents IsNot Nothing Then
      For Each child As tblEvent In entity.tblEvents
        visitor.Visit(child)
      Next
    End If

  End Sub

  ''' <summary>
  ''' Events are walked by period in the same way as by level. An event therefore comes up again
  ''' under each grouping it is traversed from.
  ''' </summary>
  Public Shared Sub TraversetblEventPeriod(entity As tblEventPeriod, visitor As EntitiesChildIterator)

    If entity.tblEvents IsNot Nothing Then
      For Each child As tblEvent In entity.tblEvents
        visitor.Visit(child)
      Next
    End If

  End Sub

  Public Shared Sub TraversetblEventRelatedDocument(entity As tblEventRelatedDocument, visitor As EntitiesChildIterator)

  End Sub

  ''' <summary>
  ''' Five schedule collections are walked in order: add-ons, delegates, group bookings, teachers
  ''' and application lines. Of these, group bookings and schedule teachers have empty Traverse
  ''' methods in this class.
  ''' </summary>
  Public Shared Sub TraversetblEventSchedule(entity As tblEventSchedule, visitor As EntitiesChildIterator)

    If entity.tblEventAddOns IsNot Nothing Then
      For Each child As tblEventAddOn In entity.tblEventAddOns
        visitor.Visit(child)
      Next
    End If

    If entity.tblEventDelegates IsNot Nothing Then
      For Each child As tblEventDelegate In entity.tblEventDelegates
        visitor.Visit(child)
      Next
    End If

    If entity.tblEventGroupBookings IsNot Nothing Then
      For Each child As tblEventGroupBooking In entity.tblEventGroupBookings
        visitor.Visit(child)
      Next
    End If

    If entity.tblEventScheduleTeachers IsNot Nothing Then
      For Each child As tblEventScheduleTeacher In entity.tblEventScheduleTeachers
        visitor.Visit(child)
      Next
    End If

    If entity.tblOnlineApplicationLines IsNot Nothing Then
      For Each child As tblOnlineApplicationLine In entity.tblOnlineApplicationLines
        visitor.Visit(child)
      Next
    End If

  End Sub

  Public Shared Sub TraversetblEventScheduleTeacher(entity As tblEventScheduleTeacher, visitor As EntitiesChildIterator)

  End Sub

  Public Shared Sub TraversetblEventSection(entity As tblEventSection, visitor As EntitiesChildIterator)

  End Sub

  ''' <summary>
  ''' Events are visited by type, as with level and period.
  ''' </summary>
  Public Shared Sub TraversetblEventType(entity As tblEventType, visitor As EntitiesChildIterator)

    If entity.tblEvents IsNot Nothing Then
      For Each child As tblEvent In entity.tblEvents
        visitor.Visit(child)
      Next
    End If

  End Sub

  Public Shared Sub TraversetblExam(entity As tblExam, visitor As EntitiesChildIterator)

  End Sub

  ''' <summary>
  ''' Exams are visited under their board. TraversetblExam itself makes no calls.
  ''' </summary>
  Public Shared Sub TraversetblExamBoard(entity As tblExamBoard, visitor As EntitiesChildIterator)

    If entity.tblExams IsNot Nothing Then
      For Each child As tblExam In entity.tblExams
        visitor.Visit(child)
      Next
    End If

  End Sub

  ''' <summary>
  ''' Three collections of parameter accounting rows are walked, for bank charges, bank interest
  ''' paid and bank interest received. Nothing removes duplicates, so a row that points to this
  ''' expense in more than one way is visited once per collection. For example, a row that names
  ''' this expense for both charges and interest paid gets two Visit calls.
  ''' </summary>
  Public Shared Sub TraversetblExpense(entity As tblExpense, visitor As EntitiesChildIterator)

    If entity.tblParameterAccountingByBankChargesExp IsNot Nothing Then
      For Each child As tblParameterAccounting In entity.tblParameterAccountingByBankChargesExp
        visitor.Visit(child)
      Next
    End If

    If entity.tblParameterAccountingByBankInterestPaidExp IsNot Nothing Then
      For Each child As tblParameterAccounting In entity.tblParameterAccountingByBankInterestPaidExp
        visitor.Visit(child)
      Next
    End If

    If entity.tblParameterAccountingByBankInterestReceivedExp IsNot Nothing Then
      For Each child As tblParameterAccounting In entity.tblParameterAccountingByBankInterestReceivedExp
        visitor.Visit(child)
      Next
    End If

  End Sub

  Public Shared Sub TraversetblExternalBadDebt(entity As tblExternalBadDebt, visitor As EntitiesChildIterator)

  End Sub

  Public Shared Sub TraversetblExternalOverdueLetter(entity As tblExternalOverdueLetter, visitor As EntitiesChildIterator)

  End Sub

  Public Shared Sub TraversetblExternalPupil(entity As tblExternalPupil, visitor As EntitiesChildIterator)

  End Sub

  ''' <summary>
  ''' Batch items are visited in collection order. TraversetblExternalSyncBatchItem adds nothing
  ''' further.
  ''' </summary>
  Public Shared Sub TraversetblExternalSyncBatch(entity As tblExternalSyncBatch, visitor As EntitiesChildIterator)

    If entity.tblExternalSyncBatchItems IsNot Nothing Then
      For Each child As tblExternalSyncBatchItem In entity.tblExternalSyncBatchItems
        visitor.Visit(child)
      Next
    End If

  End Sub

  Public Shared Sub TraversetblExternalSyncBatchItem(entity As tblExternalSyncBatchItem, visitor As EntitiesChildIterator)

  End Sub

  ''' <summary>
  ''' Teachers are the only children walked for a faculty.
  ''' </summary>
  Public Shared Sub TraversetblFaculty(entity As tblFaculty, visitor As EntitiesChildIterator)

    If entity.tblTeachers IsNot Nothing Then
      For Each child As tblTeacher In entity.tblTeachers
        visitor.Visit(child)
      Next
    End If

  End Sub

  Public Shared Sub TraversetblFinancialPeriod(entity As tblFinancialPeriod, visitor As EntitiesChildIterator)

  End Sub

  ''' <summary>
  ''' Periods are visited under their year. TraversetblFinancialPeriod makes no calls, so the walk
  ''' from a year ends at its periods.
  ''' </summary>
  Public Shared Sub TraversetblFinancialYear(entity As tblFinancialYear, visitor As EntitiesChildIterator)

    If entity.tblFinancialPeriods IsNot Nothing Then
      For Each child As tblFinancialPeriod In entity.tblFinancialPeriods
        visitor.Visit(child)
      Next
    End If

  End Sub

  ''' <summary>
  ''' Function logs are leaves with no collections walked.
  ''' </summary>
  Public Shared Sub TraversetblFunctionLog(entity As tblFunctionLog, visitor As EntitiesChildIterator)

  End Sub

End Class
End Namespace
