' Hands the records directly linked to each entity type, from tblDLCredit to tblExternalPupil, to
' an EntitiesIterator, one shared method per type. Each single-valued link is checked against
' Nothing and passed to visitor.Visit. Each collection link is checked the same way and then
' enumerated item by item, so a missing reference or collection is skipped and an empty collection
' makes no call. The methods keep no state of their own, so any deduplication, depth limit or
' stopping rule has to live in the visitor. Many links run both ways, such as a credit listing its
' lines and each line naming its credit, so nothing in these methods stops a walk from cycling.
Namespace Models
Partial Public Class EntitiesExtensions

  Public Shared Sub TraversetblDLCredit(ByVal entity As tblDLCredit, ByVal visitor As EntitiesIterator)
    If entity.tblBillingPeriod IsNot Nothing Then visitor.Visit(entity.tblBillingPeriod)
    If entity.tblCreditReason IsNot Nothing Then visitor.Visit(entity.tblCreditReason)
    If entity.tblDebtor IsNot Nothing Then visitor.Visit(entity.tblDebtor)
    If entity.tblDLInvoice IsNot Nothing Then visitor.Visit(entity.tblDLInvoice)
    If entity.tblInvoiceSet IsNot Nothing Then visitor.Visit(entity.tblInvoiceSet)
    ' A Nothing collection and an empty one give the same result here: no calls. The check is
    ' there only so that For Each is not run over Nothing.
    If entity.tblDLCreditLines IsNot Nothing Then
      ' Items go to Visit in the collection's own enumeration order. If the collection is a
      ' standard .NET collection, adding or removing lines from inside Visit would break this
      ' loop.
      For Each aCreditLine As tblDLCreditLine In entity.tblDLCreditLines
        visitor.Visit(aCreditLine)
      Next
    End If
    If entity.tblDLCreditSubmissions IsNot Nothing Then
      For Each aCreditSubmission As tblDLCreditSubmission In entity.tblDLCreditSubmissions
        visitor.Visit(aCreditSubmission)
      Next
    End If
  End Sub

  ''' <summary>
  ''' The last call passes the owning credit back to the visitor. A visitor that walks from a credit
  ''' into its lines and then follows this link reaches the same credit again unless it records what
  ''' it has already seen.
  ''' </summary>
  Public Shared Sub TraversetblDLCreditLine(ByVal entity As tblDLCreditLine, ByVal visitor As EntitiesIterator)
    If entity.tblDepartment IsNot Nothing Then visitor.Visit(entity.tblDepartment)
    If entity.tblFunding IsNot Nothing Then visitor.Visit(entity.tblFunding)
    If entity.tblLedgerCode IsNot Nothing Then visitor.Visit(entity.tblLedgerCode)
    If entity.tblVATCode IsNot Nothing Then visitor.Visit(entity.tblVATCode)
    If entity.tblDLCredit IsNot Nothing Then visitor.Visit(entity.tblDLCredit)
  End Sub

  ''' <summary>
  ''' This matches the credit-line traversal except that the owning submission is visited second
  ''' rather than last. Visitors that depend on the order of calls see different sequences for the
  ''' two line types.
  ''' </summary>
  Public Shared Sub TraversetblDLCreditLineSubmission(ByVal entity As tblDLCreditLineSubmission, ByVal visitor As EntitiesIterator)
    If entity.tblDepartment IsNot Nothing Then visitor.Visit(entity.tblDepartment)
    If entity.tblDLCreditSubmission IsNot Nothing Then visitor.Visit(entity.tblDLCreditSubmission)
    If entity.tblFunding IsNot Nothing Then visitor.Visit(entity.tblFunding)
    If entity.tblLedgerCode IsNot Nothing Then visitor.Visit(entity.tblLedgerCode)
    If entity.tblVATCode IsNot Nothing Then visitor.Visit(entity.tblVATCode)
  End Sub

  ''' <summary>
  ''' A submission links to both a credit and an invoice as well as to its own lines. Walking from
  ''' here can therefore reach the same invoice by several routes: directly, through the credit, or
  ''' back through a line submission's parent.
  ''' </summary>
  Public Shared Sub TraversetblDLCreditSubmission(ByVal entity As tblDLCreditSubmission, ByVal visitor As EntitiesIterator)
    If entity.tblBillingPeriod IsNot Nothing Then visitor.Visit(entity.tblBillingPeriod)
    If entity.tblCreditReason IsNot Nothing Then visitor.Visit(entity.tblCreditReason)
    ' The line collection sits between the single references rather than after them, so a visitor
    ' receives the billing period and reason before any line and the invoice after all of them.
    If entity.tblDLCreditLineSubmissions IsNot Nothing Then
      For Each aCreditLineSubmission As tblDLCreditLineSubmission In entity.tblDLCreditLineSubmissions
        visitor.Visit(aCreditLineSubmission)
      Next
    End If
    If entity.tblDLInvoice IsNot Nothing Then visitor.Visit(entity.tblDLInvoice)
    If entity.tblInvoiceSet IsNot Nothing Then visitor.Visit(entity.tblInvoiceSet)
    If entity.tblDebtor IsNot Nothing Then visitor.Visit(entity.tblDebtor)
    If entity.tblDLCredit IsNot Nothing Then visitor.Visit(entity.tblDLCredit)
    If entity.tblUser IsNot Nothing Then visitor.Visit(entity.tblUser)
  End Sub

  ''' <summary>
  ''' This is the widest fan-out in the file: single references and about twenty collections,
  ''' visited strictly in the order written. The invoice set and debtor come late, and the invoice
  ''' lines come last. A visitor that needs the debtor before the billing records must collect the
  ''' calls and reorder them itself.
  ''' </summary>
  Public Shared Sub TraversetblDLInvoice(ByVal entity As tblDLInvoice, ByVal visitor As EntitiesIterator)
    ' Each rule result listed on the invoice is visited before anything else, including the
    ' billing period.
    If entity.tblActivityRateRuleResults IsNot Nothing Then
      For Each aActivityRateRuleResult As tblActivityRateRuleResult In entity.tblActivityRateRuleResults
        visitor.Visit(aActivityRateRuleResult)
      Next
    End If
    If entity.tblBillingPeriod IsNot Nothing Then visitor.Visit(entity.tblBillingPeriod)
    If entity.tblDebtorsLetters IsNot Nothing Then
      For Each aDebtorsLetter As tblDebtorsLetter In entity.tblDebtorsLetters
        visitor.Visit(aDebtorsLetter)
      Next
    End If
    If entity.tblDLCreditSubmissions IsNot Nothing Then
      For Each aDLCreditSubmission As tblDLCreditSubmission In entity.tblDLCreditSubmissions
        visitor.Visit(aDLCreditSubmission)
      Next
    End If
    If entity.tblSummon IsNot Nothing Then visitor.Visit(entity.tblSummon)
    ' Group member billing periods are reached through two separate collections, one per foreign
    ' key. A row whose invoice and sponsor invoice both point at this invoice appears in both
    ' collections and is passed to Visit twice: once here and once in the next loop.
    If entity.tblGroupMemberBillingPeriodBySponsorInvoiceTransID IsNot Nothing Then
      For Each aGroupMemberBillingPeriod As tblGroupMemberBillingPeriod In entity.tblGroupMemberBillingPeriodBySponsorInvoiceTransID
        visitor.Visit(aGroupMemberBillingPeriod)
      Next
    End If
    ' This is the second route to the same entity type. Only rows that point at this invoice
    ' through this key are listed here.
    If entity.tblGroupMemberBillingPeriodByInvoiceTransID IsNot Nothing Then
      For Each aGroupMemberBillingPeriod As tblGroupMemberBillingPeriod In entity.tblGroupMemberBillingPeriodByInvoiceTransID
        visitor.Visit(aGroupMemberBillingPeriod)
      Next
    End If
    If entity.tblOnlineTuitions IsNot Nothing Then
      For Each aOnlineTuition As tblOnlineTuition In entity.tblOnlineTuitions
        visitor.Visit(aOnlineTuition)
      Next
    End If
    If entity.tblPupilApplications IsNot Nothing Then
      For Each aPupilApplication As tblPupilApplication In entity.tblPupilApplications
        visitor.Visit(aPupilApplication)
      Next
    End If
    If entity.tblPupilTuitionCredits IsNot Nothing Then
      For Each aPupilTuitionCredit As tblPupilTuitionCredit In entity.tblPupilTuitionCredits
        visitor.Visit(aPupilTuitionCredit)
      Next
    End If
    If entity.tblQuotes IsNot Nothing Then
      For Each aQuote As tblQuote In entity.tblQuotes
        visitor.Visit(aQuote)
      Next
    End If
    If entity.tblResourceApplications IsNot Nothing Then
      For Each aResourceApplication As tblResourceApplication In entity.tblResourceApplications
        visitor.Visit(aResourceApplication)
      Next
    End If
    If entity.tblResourceHireLoanBillingPeriods IsNot Nothing Then
      For Each aResourceHireLoanBillingPeriod As tblResourceHireLoanBillingPeriod In entity.tblResourceHireLoanBillingPeriods
        visitor.Visit(aResourceHireLoanBillingPeriod)
      Next
    End If
    If entity.tblSchoolBillings IsNot Nothing Then
      For Each aSchoolBilling As tblSchoolBilling In entity.tblSchoolBillings
        visitor.Visit(aSchoolBilling)
      Next
    End If
    ' Subscription applications follow the same two-collection pattern as the group member billing
    ' periods. One application linked to this invoice through both keys produces two Visit calls
    ' for the same object.
    If entity.tblSubscriptionApplicationByInvoiceTransID IsNot Nothing Then
      For Each aSubscriptionApplication As tblSubscriptionApplication In entity.tblSubscriptionApplicationByInvoiceTransID
        visitor.Visit(aSubscriptionApplication)
      Next
    End If
    If entity.tblSubscriptionApplicationBySponsorInvoiceTransID IsNot Nothing Then
      For Each aSubscriptionApplication As tblSubscriptionApplication In entity.tblSubscriptionApplicationBySponsorInvoiceTransID
        visitor.Visit(aSubscriptionApplication)
      Next
    End If
    ' Subscription member billing periods are split by key in the same way, and duplicates across
    ' the two loops are possible on the same terms.
    If entity.tblSubscriptionMemberBillingPeriodByInvoiceTransID IsNot Nothing Then
      For Each aSubscriptionMemberBillingPeriod As tblSubscriptionMemberBillingPeriod In entity.tblSubscriptionMemberBillingPeriodByInvoiceTransID
        visitor.Visit(aSubscriptionMemberBillingPeriod)
      Next
    End If
    If entity.tblSubscriptionMemberBillingPeriodBySponsorInvoiceTransID IsNot Nothing Then
      For Each aSubscriptionMemberBillingPeriod As tblSubscriptionMemberBillingPeriod In entity.tblSubscriptionMemberBillingPeriodBySponsorInvoiceTransID
        visitor.Visit(aSubscriptionMemberBillingPeriod)
      Next
    End If
    If entity.tblInvoiceSet IsNot Nothing Then visitor.Visit(entity.tblInvoiceSet)
    If entity.tblEventDelegates IsNot Nothing Then
      For Each aEventDelegate As tblEventDelegate In entity.tblEventDelegates
        visitor.Visit(aEventDelegate)
      Next
    End If
    ' Pupil billing periods are split between the ordinary invoice key and the subsidy invoice
    ' key. A period billed and subsidised on this invoice reaches the visitor twice.
    If entity.tblPupilBillingPeriodByInvoiceTransID IsNot Nothing Then
      For Each aPupilBillingPeriod As tblPupilBillingPeriod In entity.tblPupilBillingPeriodByInvoiceTransID
        visitor.Visit(aPupilBillingPeriod)
      Next
    End If
    If entity.tblPupilBillingPeriodBySubsidyInvoiceTransID IsNot Nothing Then
      For Each aPupilBillingPeriod As tblPupilBillingPeriod In entity.tblPupilBillingPeriodBySubsidyInvoiceTransID
        visitor.Visit(aPupilBillingPeriod)
      Next
    End If
    ' The debtor is visited only after every collection above it, unlike the credit and submission
    ' traversals, which place it among their early references.
    If entity.tblDebtor IsNot Nothing Then visitor.Visit(entity.tblDebtor)
    ' Each credit listed here names this invoice through its own tblDLInvoice link, so a visitor
    ' that goes on from these credits comes back to this invoice.
    If entity.tblDLCredits IsNot Nothing Then
      For Each aDLCredit As tblDLCredit In entity.tblDLCredits
        visitor.Visit(aDLCredit)
      Next
    End If
    If entity.tblDebtorBillingAdjustments IsNot Nothing Then
      For Each aDebtorBillingAdjustment As tblDebtorBillingAdjustment In entity.tblDebtorBillingAdjustments
        visitor.Visit(aDebtorBillingAdjustment)
      Next
    End If
    ' Invoice lines are the final calls. Each line links back to this invoice, which closes
    ' another cycle.
    If entity.tblDLInvoiceLines IsNot Nothing Then
      For Each aInvoiceLine As tblDLInvoiceLine In entity.tblDLInvoiceLines
        visitor.Visit(aInvoiceLine)
      Next
    End If
  End Sub

  ''' <summary>
  ''' Eight single references and no collections. Each one that is Nothing is simply not visited, so
  ''' an invoice line with only a ledger code and an invoice produces two calls.
  ''' </summary>
  Public Shared Sub TraversetblDLInvoiceLine(ByVal entity As tblDLInvoiceLine, ByVal visitor As EntitiesIterator)
    If entity.tblActivityRate IsNot Nothing Then visitor.Visit(entity.tblActivityRate)
    If entity.tblDepartment IsNot Nothing Then visitor.Visit(entity.tblDepartment)
    If entity.tblDLInvoice IsNot Nothing Then visitor.Visit(entity.tblDLInvoice)
    If entity.tblFunding IsNot Nothing Then visitor.Visit(entity.tblFunding)
    If entity.tblLedgerCode IsNot Nothing Then visitor.Visit(entity.tblLedgerCode)
    If entity.tblPupil IsNot Nothing Then visitor.Visit(entity.tblPupil)
    If entity.tblSchool IsNot Nothing Then visitor.Visit(entity.tblSchool)
    If entity.tblVATCode IsNot Nothing Then visitor.Visit(entity.tblVATCode)
  End Sub

  ''' <summary>
  ''' A document fans out to its versions and to its event links. It has no single-valued
  ''' references.
  ''' </summary>
  Public Shared Sub TraversetblDocument(ByVal entity As tblDocument, ByVal visitor As EntitiesIterator)
    If entity.tblDocumentVersions IsNot Nothing Then
      For Each aDocumentVersion As tblDocumentVersion In entity.tblDocumentVersions
        visitor.Visit(aDocumentVersion)
      Next
    End If
    If entity.tblEventRelatedDocuments IsNot Nothing Then
      For Each aEventRelatedDocument As tblEventRelatedDocument In entity.tblEventRelatedDocuments
        visitor.Visit(aEventRelatedDocument)
      Next
    End If
  End Sub

  ''' <summary>
  ''' The only link passed on is the parent document, which lists this version in turn.
  ''' </summary>
  Public Shared Sub TraversetblDocumentVersion(ByVal entity As tblDocumentVersion, ByVal visitor As EntitiesIterator)
    If entity.tblDocument IsNot Nothing Then visitor.Visit(entity.tblDocument)
  End Sub

  ''' <summary>
  ''' Only the contact is passed on. Nothing else reachable from an employee is visited from here.
  ''' </summary>
  Public Shared Sub TraversetblEmployee(ByVal entity As tblEmployee, ByVal visitor As EntitiesIterator)
    If entity.tblContact IsNot Nothing Then visitor.Visit(entity.tblContact)
  End Sub

  ''' <summary>
  ''' The body is empty, so a visitor passed an error log receives no further calls and the walk
  ''' ends at that record.
  ''' </summary>
  Public Shared Sub TraversetblErrorLog(ByVal entity As tblErrorLog, ByVal visitor As EntitiesIterator)
  End Sub

  ''' <summary>
  ''' The three collections are visited in this fixed order: online tuition lines, then governors,
  ''' then pupils.
  ''' </summary>
  Public Shared Sub TraversetblEthnicGroup(ByVal entity As tblEthnicGroup, ByVal visitor As EntitiesIterator)
    If entity.tblOnlineTuitionLines IsNot Nothing Then
      For Each aOnlineTuitionLine As tblOnlineTuitionLine In entity.tblOnlineTuitionLines
        visitor.Visit(aOnlineTuitionLine)
      Next
    End If
    If entity.tblGovernors IsNot Nothing Then
      For Each aGovernor As tblGovernor In entity.tblGovernors
        visitor.Visit(aGovernor)
      Next
    End If
    If entity.tblPupils IsNot Nothing Then
      For Each aPupil As tblPupil In entity.tblPupils
        visitor.Visit(aPupil)
      Next
    End If
  End Sub

  ''' <summary>
  ''' Seven single references come first, then three collections. The three media references are
  ''' independent links, so if two or three of them point at the same media record, that record
  ''' reaches Visit that many times.
  ''' </summary>
  Public Shared Sub TraversetblEvent(ByVal entity As tblEvent, ByVal visitor As EntitiesIterator)
    If entity.tblEventLevel IsNot Nothing Then visitor.Visit(entity.tblEventLevel)
    If entity.tblEventPeriod IsNot Nothing Then visitor.Visit(entity.tblEventPeriod)
    If entity.tblEventType IsNot Nothing Then visitor.Visit(entity.tblEventType)
    If entity.tblLedgerCode IsNot Nothing Then visitor.Visit(entity.tblLedgerCode)
    If entity.tblMediaByEventImage IsNot Nothing Then visitor.Visit(entity.tblMediaByEventImage)
    If entity.tblMediaByPartner1Image IsNot Nothing Then visitor.Visit(entity.tblMediaByPartner1Image)
    If entity.tblMediaByPartner2Image IsNot Nothing Then visitor.Visit(entity.tblMediaByPartner2Image)
    ' Category relationships are join records, and each one links back to this event when
    ' traversed.
    If entity.tblEventCategoryRelationships IsNot Nothing Then
      For Each aEventCategoryRelationship As tblEventCategoryRelationship In entity.tblEventCategoryRelationships
        visitor.Visit(aEventCategoryRelationship)
      Next
    End If
    If entity.tblEventRelatedDocuments IsNot Nothing Then
      For Each aEventRelatedDocument As tblEventRelatedDocument In entity.tblEventRelatedDocuments
        visitor.Visit(aEventRelatedDocument)
      Next
    End If
    If entity.tblEventSchedules IsNot Nothing Then
      For Each aEventSchedule As tblEventSchedule In entity.tblEventSchedules
        visitor.Visit(aEventSchedule)
      Next
    End If
  End Sub

  ''' <summary>
  ''' Both add-on collections come first and the parent schedule comes last, so a visitor sees the
  ''' children before the owner.
  ''' </summary>
  Public Shared Sub TraversetblEventAddOn(ByVal entity As tblEventAddOn, ByVal visitor As EntitiesIterator)
    If entity.tblEventDelegateAddOns IsNot Nothing Then
      For Each aEventDelegateAddOn As tblEventDelegateAddOn In entity.tblEventDelegateAddOns
        visitor.Visit(aEventDelegateAddOn)
      Next
    End If
    If entity.tblOnlineApplicationAddOns IsNot Nothing Then
      For Each aOnlineApplicationAddOn As tblOnlineApplicationAddOn In entity.tblOnlineApplicationAddOns
        visitor.Visit(aOnlineApplicationAddOn)
      Next
    End If
    If entity.tblEventSchedule IsNot Nothing Then visitor.Visit(entity.tblEventSchedule)
  End Sub

  ''' <summary>
  ''' A cancel reason passes on every schedule that uses it. It has no single references.
  ''' </summary>
  Public Shared Sub TraversetblEventCancelReason(ByVal entity As tblEventCancelReason, ByVal visitor As EntitiesIterator)
    If entity.tblEventSchedules IsNot Nothing Then
      For Each aEventSchedule As tblEventSchedule In entity.tblEventSchedules
        visitor.Visit(aEventSchedule)
      Next
    End If
  End Sub

  Public Shared Sub TraversetblEventCategory(ByVal entity As tblEventCategory, ByVal visitor As EntitiesIterator)
    If entity.tblEventCategoryRelationships IsNot Nothing Then
      For Each aEventCategoryRelationship As tblEventCategoryRelationship In entity.tblEventCategoryRelationships
        visitor.Visit(aEventCategoryRelationship)
      Next
    End If
  End Sub

  ''' <summary>
  ''' The join record passes on both ends, category first and then event, and each end lists this
  ''' relationship in its own collection.
  ''' </summary>
  Public Shared Sub TraversetblEventCategoryRelationship(ByVal entity As tblEventCategoryRelationship, ByVal visitor As EntitiesIterator)
    If entity.tblEventCategory IsNot Nothing Then visitor.Visit(entity.tblEventCategory)
    If entity.tblEvent IsNot Nothing Then visitor.Visit(entity.tblEvent)
  End Sub

  ''' <summary>
  ''' Seven links are visited, including both the invoice and the debtor. A debtor that is also the
  ''' invoice's debtor can therefore be reached twice in one walk.
  ''' </summary>
  Public Shared Sub TraversetblEventDelegate(ByVal entity As tblEventDelegate, ByVal visitor As EntitiesIterator)
    If entity.tblDLInvoice IsNot Nothing Then visitor.Visit(entity.tblDLInvoice)
    If entity.tblEventInterestSource IsNot Nothing Then visitor.Visit(entity.tblEventInterestSource)
    If entity.tblEventDelegateAddOns IsNot Nothing Then
      For Each aEventDelegateAddOn As tblEventDelegateAddOn In entity.tblEventDelegateAddOns
        visitor.Visit(aEventDelegateAddOn)
      Next
    End If
    If entity.tblEventSchedule IsNot Nothing Then visitor.Visit(entity.tblEventSchedule)
    If entity.tblPupil IsNot Nothing Then visitor.Visit(entity.tblPupil)
    If entity.tblDebtor IsNot Nothing Then visitor.Visit(entity.tblDebtor)
    If entity.tblOnlineApplicationLine IsNot Nothing Then visitor.Visit(entity.tblOnlineApplicationLine)
  End Sub

  ''' <summary>
  ''' Both ends of the delegate/add-on join are visited: the add-on first, then the delegate.
  ''' </summary>
  Public Shared Sub TraversetblEventDelegateAddOn(ByVal entity As tblEventDelegateAddOn, ByVal visitor As EntitiesIterator)
    If entity.tblEventAddOn IsNot Nothing Then visitor.Visit(entity.tblEventAddOn)
    If entity.tblEventDelegate IsNot Nothing Then visitor.Visit(entity.tblEventDelegate)
  End Sub

  ''' <summary>
  ''' A group booking is tied to a schedule, a school and a contact. Any of them may be Nothing and
  ''' is then skipped.
  ''' </summary>
  Public Shared Sub TraversetblEventGroupBooking(ByVal entity As tblEventGroupBooking, ByVal visitor As EntitiesIterator)
    If entity.tblEventSchedule IsNot Nothing Then visitor.Visit(entity.tblEventSchedule)
    If entity.tblSchool IsNot Nothing Then visitor.Visit(entity.tblSchool)
    If entity.tblContact IsNot Nothing Then visitor.Visit(entity.tblContact)
  End Sub

  ''' <summary>
  ''' The delegates come first, then the online application lines that share this interest source.
  ''' </summary>
  Public Shared Sub TraversetblEventInterestSource(ByVal entity As tblEventInterestSource, ByVal visitor As EntitiesIterator)
    If entity.tblEventDelegates IsNot Nothing Then
      For Each aEventDelegate As tblEventDelegate In entity.tblEventDelegates
        visitor.Visit(aEventDelegate)
      Next
    End If
    If entity.tblOnlineApplicationLines IsNot Nothing Then
      For Each aOnlineApplicationLine As tblOnlineApplicationLine In entity.tblOnlineApplicationLines
        visitor.Visit(aOnlineApplicationLine)
      Next
    End If
  End Sub

  ''' <summary>
  ''' A lookup parent that passes on every event referring to it. The event in turn visits this
  ''' level, which closes a cycle.
  ''' </summary>
  Public Shared Sub TraversetblEventLevel(ByVal entity As tblEventLevel, ByVal visitor As EntitiesIterator)
    If entity.tblEvents IsNot Nothing Then
      For Each aEvent As tblEvent In entity.tblEvents
        visitor.Visit(aEvent)
      Next
    End If
  End Sub

  ''' <summary>
  ''' The same shape as the event level: every linked event goes to Visit, and each event links
  ''' back.
  ''' </summary>
  Public Shared Sub TraversetblEventPeriod(ByVal entity As tblEventPeriod, ByVal visitor As EntitiesIterator)
    If entity.tblEvents IsNot Nothing Then
      For Each aEvent As tblEvent In entity.tblEvents
        visitor.Visit(aEvent)
      Next
    End If
  End Sub

  ''' <summary>
  ''' The document is visited before the event. Both ends list this record in their collections.
  ''' </summary>
  Public Shared Sub TraversetblEventRelatedDocument(ByVal entity As tblEventRelatedDocument, ByVal visitor As EntitiesIterator)
    If entity.tblDocument IsNot Nothing Then visitor.Visit(entity.tblDocument)
    If entity.tblEvent IsNot Nothing Then visitor.Visit(entity.tblEvent)
  End Sub

  ''' <summary>
  ''' The parent event is visited first, ahead of the add-ons, delegates, group bookings and
  ''' teachers. The cancel reason and contact are placed between the collections, so the order of
  ''' calls is not grouped by kind.
  ''' </summary>
  Public Shared Sub TraversetblEventSchedule(ByVal entity As tblEventSchedule, ByVal visitor As EntitiesIterator)
    If entity.tblEvent IsNot Nothing Then visitor.Visit(entity.tblEvent)
    If entity.tblEventAddOns IsNot Nothing Then
      For Each aEventAddOn As tblEventAddOn In entity.tblEventAddOns
        visitor.Visit(aEventAddOn)
      Next
    End If
    If entity.tblEventCancelReason IsNot Nothing Then visitor.Visit(entity.tblEventCancelReason)
    If entity.tblEventDelegates IsNot Nothing Then
      For Each aEventDelegate As tblEventDelegate In entity.tblEventDelegates
        visitor.Visit(aEventDelegate)
      Next
    End If
    If entity.tblEventGroupBookings IsNot Nothing Then
      For Each aEventGroupBooking As tblEventGroupBooking In entity.tblEventGroupBookings
        visitor.Visit(aEventGroupBooking)
      Next
    End If
    If entity.tblEventScheduleTeachers IsNot Nothing Then
      For Each aEventScheduleTeacher As tblEventScheduleTeacher In entity.tblEventScheduleTeachers
        visitor.Visit(aEventScheduleTeacher)
      Next
    End If
    If entity.tblContact IsNot Nothing Then visitor.Visit(entity.tblContact)
    If entity.tblOnlineApplicationLines IsNot Nothing Then
      For Each aOnlineApplicationLine As tblOnlineApplicationLine In entity.tblOnlineApplicationLines
        visitor.Visit(aOnlineApplicationLine)
      Next
    End If
  End Sub

  ''' <summary>
  ''' A schedule teacher passes on its schedule, its teacher and its pay scale, in that order.
  ''' </summary>
  Public Shared Sub TraversetblEventScheduleTeacher(ByVal entity As tblEventScheduleTeacher, ByVal visitor As EntitiesIterator)
    If entity.tblEventSchedule IsNot Nothing Then visitor.Visit(entity.tblEventSchedule)
    If entity.tblTeacher IsNot Nothing Then visitor.Visit(entity.tblTeacher)
    If entity.tblPayScale IsNot Nothing Then visitor.Visit(entity.tblPayScale)
  End Sub

  ''' <summary>
  ''' The four image slots are separate references. The same media record used in several slots is
  ''' passed to Visit once per slot.
  ''' </summary>
  Public Shared Sub TraversetblEventSection(ByVal entity As tblEventSection, ByVal visitor As EntitiesIterator)
    If entity.tblMediaByEventSectionImage1 IsNot Nothing Then visitor.Visit(entity.tblMediaByEventSectionImage1)
    If entity.tblMediaByEventSectionImage2 IsNot Nothing Then visitor.Visit(entity.tblMediaByEventSectionImage2)
    If entity.tblMediaByEventSectionImage3 IsNot Nothing Then visitor.Visit(entity.tblMediaByEventSectionImage3)
    If entity.tblMediaByEventSectionImage4 IsNot Nothing Then visitor.Visit(entity.tblMediaByEventSectionImage4)
  End Sub

  ''' <summary>
  ''' Like the level and period traversals, this passes on each event of this type.
  ''' </summary>
  Public Shared Sub TraversetblEventType(ByVal entity As tblEventType, ByVal visitor As EntitiesIterator)
    If entity.tblEvents IsNot Nothing Then
      For Each aEvent As tblEvent In entity.tblEvents
        visitor.Visit(aEvent)
      Next
    End If
  End Sub

  ''' <summary>
  ''' The exam board comes first, then the teacher and the pupil. Each is skipped when Nothing.
  ''' </summary>
  Public Shared Sub TraversetblExam(ByVal entity As tblExam, ByVal visitor As EntitiesIterator)
    If entity.tblExamBoard IsNot Nothing Then visitor.Visit(entity.tblExamBoard)
    If entity.tblTeacher IsNot Nothing Then visitor.Visit(entity.tblTeacher)
    If entity.tblPupil IsNot Nothing Then visitor.Visit(entity.tblPupil)
  End Sub

  ''' <summary>
  ''' Every exam under this board is visited. Each exam links back to the board.
  ''' </summary>
  Public Shared Sub TraversetblExamBoard(ByVal entity As tblExamBoard, ByVal visitor As EntitiesIterator)
    If entity.tblExams IsNot Nothing Then
      For Each aExam As tblExam In entity.tblExams
        visitor.Visit(aExam)
      Next
    End If
  End Sub

  ''' <summary>
  ''' After the VAT code, accounting parameter rows are visited through three collections, one for
  ''' each expense role. A row that uses this expense for more than one role appears in more than
  ''' one collection and is visited once per role.
  ''' </summary>
  Public Shared Sub TraversetblExpense(ByVal entity As tblExpense, ByVal visitor As EntitiesIterator)
    If entity.tblVATCode IsNot Nothing Then visitor.Visit(entity.tblVATCode)
    If entity.tblParameterAccountingByBankChargesExp IsNot Nothing Then
      For Each aParameterAccounting As tblParameterAccounting In entity.tblParameterAccountingByBankChargesExp
        visitor.Visit(aParameterAccounting)
      Next
    End If
    If entity.tblParameterAccountingByBankInterestPaidExp IsNot Nothing Then
      For Each aParameterAccounting As tblParameterAccounting In entity.tblParameterAccountingByBankInterestPaidExp
        visitor.Visit(aParameterAccounting)
      Next
    End If
    If entity.tblParameterAccountingByBankInterestReceivedExp IsNot Nothing Then
      For Each aParameterAccounting As tblParameterAccounting In entity.tblParameterAccountingByBankInterestReceivedExp
        visitor.Visit(aParameterAccounting)
      Next
    End If
  End Sub

  ''' <summary>
  ''' The debtor is the only link passed on.
  ''' </summary>
  Public Shared Sub TraversetblExternalBadDebt(ByVal entity As tblExternalBadDebt, ByVal visitor As EntitiesIterator)
    If entity.tblDebtor IsNot Nothing Then visitor.Visit(entity.tblDebtor)
  End Sub

  ''' <summary>
  ''' The body is empty, so no related records are visited.
  ''' </summary>
  Public Shared Sub TraversetblExternalOverdueLetter(ByVal entity As tblExternalOverdueLetter, ByVal visitor As EntitiesIterator)
  End Sub

  ''' <summary>
  ''' The body is empty, so the walk stops here without any Visit call.
  ''' </summary>
  Public Shared Sub TraversetblExternalPupil(ByVal entity As tblExternalPupil, ByVal visitor As EntitiesIterator)
  End Sub

End Class
End Namespace
