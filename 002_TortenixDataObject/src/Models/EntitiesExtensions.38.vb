' Hands a visitor each entity that a given model object points to. Every shared Traverse method
' takes one entity and an EntitiesParentIterator, tests the entity's reference properties one by
' one in a fixed written order, and calls visitor.Visit once for each property that is not
' Nothing. A method with an empty body makes no calls, so passing that type leaves the visitor
' untouched. The methods keep no state between calls. Nothing here filters repeated references or
' records what was already visited.
Namespace Models
Partial Public Class EntitiesExtensions

    ''' <summary>
    ''' Does nothing with either argument, so the visitor gets no call for this type. Because entity
    ''' is never read, passing Nothing here raises no error, which is not true of the methods below
    ''' that read properties.
    ''' </summary>
    Public Shared Sub TraversetblContactActivityAttachmentImage(entity As tblContactActivityAttachmentImage, visitor As EntitiesParentIterator)
    End Sub

    ''' <summary>
    ''' Same empty shape as the attachment image method: a call that starts from a shared attachment
    ''' produces no Visit calls at all.
    ''' </summary>
    Public Shared Sub TraversetblContactActivitySharedAttachment(entity As tblContactActivitySharedAttachment, visitor As EntitiesParentIterator)
    End Sub

    ''' <summary>
    ''' Visits both ends of the association, the parent contact first and then the child contact. If
    ''' both properties hold the same contact object, Visit receives it twice, because there is no
    ''' identity check between the two calls.
    ''' </summary>
    Public Shared Sub TraversetblContactAssociation(entity As tblContactAssociation, visitor As EntitiesParentIterator)
        ' Reading a property of entity requires entity itself to be non-Nothing; a Nothing entity
        ' raises NullReferenceException on this first access, unlike the empty methods above.
        If entity.tblContactByParentContactID IsNot Nothing Then visitor.Visit(entity.tblContactByParentContactID)
        ' This guard does not depend on the one above, so a missing parent never blocks the child
        ' from being visited.
        If entity.tblContactByChildContactID IsNot Nothing Then visitor.Visit(entity.tblContactByChildContactID)
    End Sub

    ''' <summary>
    ''' Empty body: a contact category passed in yields no Visit calls.
    ''' </summary>
    Public Shared Sub TraversetblContactCategory(entity As tblContactCategory, visitor As EntitiesParentIterator)
    End Sub

    ''' <summary>
    ''' With a single reference the visitor sees at most one call: none when tblContact is Nothing,
    ''' one otherwise.
    ''' </summary>
    Public Shared Sub TraversetblContactDocument(entity As tblContactDocument, visitor As EntitiesParentIterator)
        If entity.tblContact IsNot Nothing Then visitor.Visit(entity.tblContact)
    End Sub

    Public Shared Sub TraversetblContactList(entity As tblContactList, visitor As EntitiesParentIterator)
    End Sub

    ''' <summary>
    ''' Visits the list before the contact. A member whose list is Nothing but whose contact is set
    ''' yields exactly one call, carrying the contact.
    ''' </summary>
    Public Shared Sub TraversetblContactListMember(entity As tblContactListMember, visitor As EntitiesParentIterator)
        If entity.tblContactList IsNot Nothing Then visitor.Visit(entity.tblContactList)
        If entity.tblContact IsNot Nothing Then visitor.Visit(entity.tblContact)
    End Sub

    ''' <summary>
    ''' One check, same pattern as the contact document method: the contact is visited only when it
    ''' is set.
    ''' </summary>
    Public Shared Sub TraversetblContactPublishProfile(entity As tblContactPublishProfile, visitor As EntitiesParentIterator)
        If entity.tblContact IsNot Nothing Then visitor.Visit(entity.tblContact)
    End Sub

    Public Shared Sub TraversetblContractRate(entity As tblContractRate, visitor As EntitiesParentIterator)
    End Sub

    ''' <summary>
    ''' The detail points only to its rate, so it produces at most one Visit call; the rate's own
    ''' method just above is empty.
    ''' </summary>
    Public Shared Sub TraversetblContractRateDetail(entity As tblContractRateDetail, visitor As EntitiesParentIterator)
        If entity.tblContractRate IsNot Nothing Then visitor.Visit(entity.tblContractRate)
    End Sub

    Public Shared Sub TraversetblCourse(entity As tblCourse, visitor As EntitiesParentIterator)
    End Sub

    ''' <summary>
    ''' Course first, activity rate second. With both present the visitor gets two calls in that
    ''' order; with only the rate set it gets one.
    ''' </summary>
    Public Shared Sub TraversetblCourseModule(entity As tblCourseModule, visitor As EntitiesParentIterator)
        If entity.tblCourse IsNot Nothing Then visitor.Visit(entity.tblCourse)
        If entity.tblActivityRate IsNot Nothing Then visitor.Visit(entity.tblActivityRate)
    End Sub

    ''' <summary>
    ''' One check: a creditor reaches the visitor only through its contact.
    ''' </summary>
    Public Shared Sub TraversetblCreditor(entity As tblCreditor, visitor As EntitiesParentIterator)
        If entity.tblContact IsNot Nothing Then visitor.Visit(entity.tblContact)
    End Sub

    Public Shared Sub TraversetblCreditReason(entity As tblCreditReason, visitor As EntitiesParentIterator)
    End Sub

    ''' <summary>
    ''' Four independent checks in fixed order: account type, department, VAT code, bank. Example: a
    ''' transfer with department and bank set and the other two Nothing produces two calls,
    ''' department then bank.
    ''' </summary>
    Public Shared Sub TraversetblCreditTransfer(entity As tblCreditTransfer, visitor As EntitiesParentIterator)
        If entity.tblAccountType IsNot Nothing Then visitor.Visit(entity.tblAccountType)
        If entity.tblDepartment IsNot Nothing Then visitor.Visit(entity.tblDepartment)
        If entity.tblVATCode IsNot Nothing Then visitor.Visit(entity.tblVATCode)
        If entity.tblBank IsNot Nothing Then visitor.Visit(entity.tblBank)
    End Sub

    ''' <summary>
    ''' At most one call, carrying the user when it is set.
    ''' </summary>
    Public Shared Sub TraversetblCurrentUser(entity As tblCurrentUser, visitor As EntitiesParentIterator)
        If entity.tblUser IsNot Nothing Then visitor.Visit(entity.tblUser)
    End Sub

    ''' <summary>
    ''' Only account type and bank are read here, in that order, so a debit transfer yields zero,
    ''' one or two calls.
    ''' </summary>
    Public Shared Sub TraversetblDebitTransfer(entity As tblDebitTransfer, visitor As EntitiesParentIterator)
        If entity.tblAccountType IsNot Nothing Then visitor.Visit(entity.tblAccountType)
        If entity.tblBank IsNot Nothing Then visitor.Visit(entity.tblBank)
    End Sub

    ''' <summary>
    ''' Four contact references are checked one after another. Example: debtor contact A, primary
    ''' contact A, secondary Nothing, third B gives three calls in the order A, A, B. The repeated A
    ''' is passed on as it is, so a visitor that must see each contact once has to deal with repeats
    ''' itself.
    ''' </summary>
    Public Shared Sub TraversetblDebtor(entity As tblDebtor, visitor As EntitiesParentIterator)
        If entity.tblContactByDebtor IsNot Nothing Then visitor.Visit(entity.tblContactByDebtor)
        If entity.tblContactByPrimaryContactID IsNot Nothing Then visitor.Visit(entity.tblContactByPrimaryContactID)
        If entity.tblContactBySecondaryContactID IsNot Nothing Then visitor.Visit(entity.tblContactBySecondaryContactID)
        If entity.tblContactByThirdContactID IsNot Nothing Then visitor.Visit(entity.tblContactByThirdContactID)
    End Sub

    ''' <summary>
    ''' Seven checks in the written order; the number of Visit calls equals how many of the seven
    ''' references are set, anywhere from zero to seven.
    ''' </summary>
    Public Shared Sub TraversetblDebtorBillingAdjustment(entity As tblDebtorBillingAdjustment, visitor As EntitiesParentIterator)
        If entity.tblActivityRate IsNot Nothing Then visitor.Visit(entity.tblActivityRate)
        If entity.tblBillingPeriod IsNot Nothing Then visitor.Visit(entity.tblBillingPeriod)
        If entity.tblDebtor IsNot Nothing Then visitor.Visit(entity.tblDebtor)
        If entity.tblDepartment IsNot Nothing Then visitor.Visit(entity.tblDepartment)
        ' The invoice comes fifth, after activity rate, billing period, debtor and department, and
        ' before funding and ledger code.
        If entity.tblDLInvoice IsNot Nothing Then visitor.Visit(entity.tblDLInvoice)
        If entity.tblFunding IsNot Nothing Then visitor.Visit(entity.tblFunding)
        If entity.tblLedgerCode IsNot Nothing Then visitor.Visit(entity.tblLedgerCode)
    End Sub

    ''' <summary>
    ''' Empty body: no references are read, so an interface record produces no calls.
    ''' </summary>
    Public Shared Sub TraversetblDebtorPaymentInterface(entity As tblDebtorPaymentInterface, visitor As EntitiesParentIterator)
    End Sub

    Public Shared Sub TraversetblDebtorPaymentInterfaceLine(entity As tblDebtorPaymentInterfaceLine, visitor As EntitiesParentIterator)
        ' A line reaches its interface through this single check; with the interface set, exactly
        ' one Visit call is made.
        If entity.tblDebtorPaymentInterface IsNot Nothing Then visitor.Visit(entity.tblDebtorPaymentInterface)
    End Sub

    ''' <summary>
    ''' Pairs a debtor with a remission. When both are set the debtor is always offered to the
    ''' visitor before the remission.
    ''' </summary>
    Public Shared Sub TraversetblDebtorRemission(entity As tblDebtorRemission, visitor As EntitiesParentIterator)
        If entity.tblDebtor IsNot Nothing Then visitor.Visit(entity.tblDebtor)
        If entity.tblRemission IsNot Nothing Then visitor.Visit(entity.tblRemission)
    End Sub

    ''' <summary>
    ''' Three checks in the order billing type, invoice, transaction type. Example: only the invoice
    ''' and transaction type set gives two calls, invoice first.
    ''' </summary>
    Public Shared Sub TraversetblDebtorsLetter(entity As tblDebtorsLetter, visitor As EntitiesParentIterator)
        If entity.tblBillingType IsNot Nothing Then visitor.Visit(entity.tblBillingType)
        If entity.tblDLInvoice IsNot Nothing Then visitor.Visit(entity.tblDLInvoice)
        If entity.tblTransType IsNot Nothing Then visitor.Visit(entity.tblTransType)
    End Sub

    ''' <summary>
    ''' Empty body: a department passed in causes no Visit calls.
    ''' </summary>
    Public Shared Sub TraversetblDepartment(entity As tblDepartment, visitor As EntitiesParentIterator)
    End Sub

    ''' <summary>
    ''' A diary points only to its event, so it yields at most one call; the event's own method
    ''' below is empty.
    ''' </summary>
    Public Shared Sub TraversetblDiary(entity As tblDiary, visitor As EntitiesParentIterator)
        If entity.tblDiaryEvent IsNot Nothing Then visitor.Visit(entity.tblDiaryEvent)
    End Sub

    ''' <summary>
    ''' Diary first, then task result; each is visited only when set, independently of the other.
    ''' </summary>
    Public Shared Sub TraversetblDiaryActivity(entity As tblDiaryActivity, visitor As EntitiesParentIterator)
        If entity.tblDiary IsNot Nothing Then visitor.Visit(entity.tblDiary)
        If entity.tblTaskResult IsNot Nothing Then visitor.Visit(entity.tblTaskResult)
    End Sub

    ''' <summary>
    ''' Empty body: no properties are read and the visitor is not called.
    ''' </summary>
    Public Shared Sub TraversetblDiaryEvent(entity As tblDiaryEvent, visitor As EntitiesParentIterator)
    End Sub

    ''' <summary>
    ''' Eight checks. The four numbered activity rate properties are visited in ascending order 1 to
    ''' 4, after activity, billing type and diary event, and before contact. Example: only rates 2
    ''' and 4 set gives two calls, rate 2 then rate 4; the unset rates 1 and 3 are skipped without
    ''' any call.
    ''' </summary>
    Public Shared Sub TraversetblDiaryEventActivity(entity As tblDiaryEventActivity, visitor As EntitiesParentIterator)
        If entity.tblActivity IsNot Nothing Then visitor.Visit(entity.tblActivity)
        If entity.tblBillingType IsNot Nothing Then visitor.Visit(entity.tblBillingType)
        If entity.tblDiaryEvent IsNot Nothing Then visitor.Visit(entity.tblDiaryEvent)
        If entity.tblActivityRateByActivityRate1 IsNot Nothing Then visitor.Visit(entity.tblActivityRateByActivityRate1)
        If entity.tblActivityRateByActivityRate2 IsNot Nothing Then visitor.Visit(entity.tblActivityRateByActivityRate2)
        If entity.tblActivityRateByActivityRate3 IsNot Nothing Then visitor.Visit(entity.tblActivityRateByActivityRate3)
        If entity.tblActivityRateByActivityRate4 IsNot Nothing Then visitor.Visit(entity.tblActivityRateByActivityRate4)
        If entity.tblContact IsNot Nothing Then visitor.Visit(entity.tblContact)
    End Sub

    ''' <summary>
    ''' One of the two longest methods here, with twelve checks. Example: an entry with assessment,
    ''' activity rate and debtor set and everything else Nothing yields three calls in written
    ''' order: assessment, activity rate, debtor.
    ''' </summary>
    Public Shared Sub TraversetblDiaryPupil(entity As tblDiaryPupil, visitor As EntitiesParentIterator)
        If entity.tblAssessment IsNot Nothing Then visitor.Visit(entity.tblAssessment)
        If entity.tblCoachRouteStop IsNot Nothing Then visitor.Visit(entity.tblCoachRouteStop)
        If entity.tblDiaryActivity IsNot Nothing Then visitor.Visit(entity.tblDiaryActivity)
        If entity.tblPupilPath IsNot Nothing Then visitor.Visit(entity.tblPupilPath)
        If entity.tblPupilTuition IsNot Nothing Then visitor.Visit(entity.tblPupilTuition)
        If entity.tblRegisterKey IsNot Nothing Then visitor.Visit(entity.tblRegisterKey)
        If entity.tblSubsidy IsNot Nothing Then visitor.Visit(entity.tblSubsidy)
        If entity.tblActivityRate IsNot Nothing Then visitor.Visit(entity.tblActivityRate)
        ' Contact is checked after activity rate and before debtor; if the same object also
        ' appears elsewhere in this list it is still visited again here.
        If entity.tblContact IsNot Nothing Then visitor.Visit(entity.tblContact)
        If entity.tblDebtor IsNot Nothing Then visitor.Visit(entity.tblDebtor)
        If entity.tblRemission IsNot Nothing Then visitor.Visit(entity.tblRemission)
        If entity.tblSubject IsNot Nothing Then visitor.Visit(entity.tblSubject)
    End Sub

    ''' <summary>
    ''' Four checks in the order diary activity, task result, contact, pay scale; the count of calls
    ''' ranges from zero to four.
    ''' </summary>
    Public Shared Sub TraversetblDiaryTeacher(entity As tblDiaryTeacher, visitor As EntitiesParentIterator)
        If entity.tblDiaryActivity IsNot Nothing Then visitor.Visit(entity.tblDiaryActivity)
        If entity.tblTaskResult IsNot Nothing Then visitor.Visit(entity.tblTaskResult)
        If entity.tblContact IsNot Nothing Then visitor.Visit(entity.tblContact)
        If entity.tblPayScale IsNot Nothing Then visitor.Visit(entity.tblPayScale)
    End Sub

    ''' <summary>
    ''' Three checks in the order venue, task result, contract line detail. A break record calls
    ''' this same type's visit through its own method below.
    ''' </summary>
    Public Shared Sub TraversetblDiaryTeacherActivity(entity As tblDiaryTeacherActivity, visitor As EntitiesParentIterator)
        If entity.tblDiaryVenue IsNot Nothing Then visitor.Visit(entity.tblDiaryVenue)
        If entity.tblTaskResult IsNot Nothing Then visitor.Visit(entity.tblTaskResult)
        If entity.tblTeacherContractLineDetail IsNot Nothing Then visitor.Visit(entity.tblTeacherContractLineDetail)
    End Sub

    Public Shared Sub TraversetblDiaryTeacherActivityBreak(entity As tblDiaryTeacherActivityBreak, visitor As EntitiesParentIterator)
        ' Single check: a break yields at most one call, carrying its teacher activity.
        If entity.tblDiaryTeacherActivity IsNot Nothing Then visitor.Visit(entity.tblDiaryTeacherActivity)
    End Sub

    ''' <summary>
    ''' Begins with the same three checks as the teacher activity method, venue, task result and
    ''' contract line detail, and adds the contact last.
    ''' </summary>
    Public Shared Sub TraversetblDiaryUser(entity As tblDiaryUser, visitor As EntitiesParentIterator)
        If entity.tblDiaryVenue IsNot Nothing Then visitor.Visit(entity.tblDiaryVenue)
        If entity.tblTaskResult IsNot Nothing Then visitor.Visit(entity.tblTaskResult)
        If entity.tblTeacherContractLineDetail IsNot Nothing Then visitor.Visit(entity.tblTeacherContractLineDetail)
        If entity.tblContact IsNot Nothing Then visitor.Visit(entity.tblContact)
    End Sub

    ''' <summary>
    ''' Two room references are read, current room first, then the one named OrgVenueRoom. If both
    ''' hold the same room object, it is visited twice.
    ''' </summary>
    Public Shared Sub TraversetblDiaryVenue(entity As tblDiaryVenue, visitor As EntitiesParentIterator)
        If entity.tblSchedule IsNot Nothing Then visitor.Visit(entity.tblSchedule)
        If entity.tblTaskResult IsNot Nothing Then visitor.Visit(entity.tblTaskResult)
        If entity.tblVenueRoomByVenueRoom IsNot Nothing Then visitor.Visit(entity.tblVenueRoomByVenueRoom)
        If entity.tblVenueRoomByOrgVenueRoom IsNot Nothing Then visitor.Visit(entity.tblVenueRoomByOrgVenueRoom)
    End Sub

    ''' <summary>
    ''' Five checks. Example: a credit with debtor and invoice set gives two calls, debtor before
    ''' invoice, because debtor is checked third and invoice fourth.
    ''' </summary>
    Public Shared Sub TraversetblDLCredit(entity As tblDLCredit, visitor As EntitiesParentIterator)
        If entity.tblBillingPeriod IsNot Nothing Then visitor.Visit(entity.tblBillingPeriod)
        If entity.tblCreditReason IsNot Nothing Then visitor.Visit(entity.tblCreditReason)
        If entity.tblDebtor IsNot Nothing Then visitor.Visit(entity.tblDebtor)
        If entity.tblDLInvoice IsNot Nothing Then visitor.Visit(entity.tblDLInvoice)
        If entity.tblInvoiceSet IsNot Nothing Then visitor.Visit(entity.tblInvoiceSet)
    End Sub

    ''' <summary>
    ''' The header credit is visited last, after department, funding, ledger code and VAT code; with
    ''' all five set the visitor sees the header as the fifth call.
    ''' </summary>
    Public Shared Sub TraversetblDLCreditLine(entity As tblDLCreditLine, visitor As EntitiesParentIterator)
        If entity.tblDepartment IsNot Nothing Then visitor.Visit(entity.tblDepartment)
        If entity.tblFunding IsNot Nothing Then visitor.Visit(entity.tblFunding)
        If entity.tblLedgerCode IsNot Nothing Then visitor.Visit(entity.tblLedgerCode)
        If entity.tblVATCode IsNot Nothing Then visitor.Visit(entity.tblVATCode)
        If entity.tblDLCredit IsNot Nothing Then visitor.Visit(entity.tblDLCredit)
    End Sub

    ''' <summary>
    ''' Checks the same department, funding, ledger code and VAT code references as the credit line
    ''' method, but the header, here the credit submission, comes second instead of last.
    ''' </summary>
    Public Shared Sub TraversetblDLCreditLineSubmission(entity As tblDLCreditLineSubmission, visitor As EntitiesParentIterator)
        If entity.tblDepartment IsNot Nothing Then visitor.Visit(entity.tblDepartment)
        If entity.tblDLCreditSubmission IsNot Nothing Then visitor.Visit(entity.tblDLCreditSubmission)
        If entity.tblFunding IsNot Nothing Then visitor.Visit(entity.tblFunding)
        If entity.tblLedgerCode IsNot Nothing Then visitor.Visit(entity.tblLedgerCode)
        If entity.tblVATCode IsNot Nothing Then visitor.Visit(entity.tblVATCode)
    End Sub

    ''' <summary>
    ''' Seven checks; debtor is fifth here, after invoice set, whereas in the credit method above
    ''' debtor comes third. A visitor that relies on call order must treat each type separately.
    ''' </summary>
    Public Shared Sub TraversetblDLCreditSubmission(entity As tblDLCreditSubmission, visitor As EntitiesParentIterator)
        If entity.tblBillingPeriod IsNot Nothing Then visitor.Visit(entity.tblBillingPeriod)
        If entity.tblCreditReason IsNot Nothing Then visitor.Visit(entity.tblCreditReason)
        If entity.tblDLInvoice IsNot Nothing Then visitor.Visit(entity.tblDLInvoice)
        If entity.tblInvoiceSet IsNot Nothing Then visitor.Visit(entity.tblInvoiceSet)
        If entity.tblDebtor IsNot Nothing Then visitor.Visit(entity.tblDebtor)
        If entity.tblDLCredit IsNot Nothing Then visitor.Visit(entity.tblDLCredit)
        ' The user is the final reference visited for a submission.
        If entity.tblUser IsNot Nothing Then visitor.Visit(entity.tblUser)
    End Sub

    ''' <summary>
    ''' Four checks: billing period, summon, invoice set, debtor. Debtor is last here.
    ''' </summary>
    Public Shared Sub TraversetblDLInvoice(entity As tblDLInvoice, visitor As EntitiesParentIterator)
        If entity.tblBillingPeriod IsNot Nothing Then visitor.Visit(entity.tblBillingPeriod)
        If entity.tblSummon IsNot Nothing Then visitor.Visit(entity.tblSummon)
        If entity.tblInvoiceSet IsNot Nothing Then visitor.Visit(entity.tblInvoiceSet)
        If entity.tblDebtor IsNot Nothing Then visitor.Visit(entity.tblDebtor)
    End Sub

    ''' <summary>
    ''' Eight checks in written order; pupil and school come after ledger code and before VAT code.
    ''' </summary>
    Public Shared Sub TraversetblDLInvoiceLine(entity As tblDLInvoiceLine, visitor As EntitiesParentIterator)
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
    ''' Empty body: a document passed in produces no Visit calls.
    ''' </summary>
    Public Shared Sub TraversetblDocument(entity As tblDocument, visitor As EntitiesParentIterator)
    End Sub

    Public Shared Sub TraversetblDocumentVersion(entity As tblDocumentVersion, visitor As EntitiesParentIterator)
        ' A version reaches its document through this one check, so it yields at most one call.
        If entity.tblDocument IsNot Nothing Then visitor.Visit(entity.tblDocument)
    End Sub

    Public Shared Sub TraversetblEmployee(entity As tblEmployee, visitor As EntitiesParentIterator)
        ' One check: an employee reaches the visitor only through its contact.
        If entity.tblContact IsNot Nothing Then visitor.Visit(entity.tblContact)
    End Sub

    ''' <summary>
    ''' Empty body; an error log entry produces no calls.
    ''' </summary>
    Public Shared Sub TraversetblErrorLog(entity As tblErrorLog, visitor As EntitiesParentIterator)
    End Sub

    Public Shared Sub TraversetblEthnicGroup(entity As tblEthnicGroup, visitor As EntitiesParentIterator)
    End Sub

    ''' <summary>
    ''' Seven checks. The four plain references come first, then three media references in the order
    ''' event image, partner 1 image, partner 2 image. If two image properties share one media
    ''' object, it is visited once for each.
    ''' </summary>
    Public Shared Sub TraversetblEvent(entity As tblEvent, visitor As EntitiesParentIterator)
        If entity.tblEventLevel IsNot Nothing Then visitor.Visit(entity.tblEventLevel)
        If entity.tblEventPeriod IsNot Nothing Then visitor.Visit(entity.tblEventPeriod)
        If entity.tblEventType IsNot Nothing Then visitor.Visit(entity.tblEventType)
        If entity.tblLedgerCode IsNot Nothing Then visitor.Visit(entity.tblLedgerCode)
        If entity.tblMediaByEventImage IsNot Nothing Then visitor.Visit(entity.tblMediaByEventImage)
        If entity.tblMediaByPartner1Image IsNot Nothing Then visitor.Visit(entity.tblMediaByPartner1Image)
        If entity.tblMediaByPartner2Image IsNot Nothing Then visitor.Visit(entity.tblMediaByPartner2Image)
    End Sub

    Public Shared Sub TraversetblEventAddOn(entity As tblEventAddOn, visitor As EntitiesParentIterator)
        ' At most one call, carrying the schedule.
        If entity.tblEventSchedule IsNot Nothing Then visitor.Visit(entity.tblEventSchedule)
    End Sub

    Public Shared Sub TraversetblEventCancelReason(entity As tblEventCancelReason, visitor As EntitiesParentIterator)
    End Sub

    Public Shared Sub TraversetblEventCategory(entity As tblEventCategory, visitor As EntitiesParentIterator)
    End Sub

    ''' <summary>
    ''' Category is visited before the event; each check stands alone.
    ''' </summary>
    Public Shared Sub TraversetblEventCategoryRelationship(entity As tblEventCategoryRelationship, visitor As EntitiesParentIterator)
        If entity.tblEventCategory IsNot Nothing Then visitor.Visit(entity.tblEventCategory)
        If entity.tblEvent IsNot Nothing Then visitor.Visit(entity.tblEvent)
    End Sub

    ''' <summary>
    ''' Six checks; invoice is first and the online application line last. Example: a delegate with
    ''' pupil and debtor set gives two calls, pupil then debtor.
    ''' </summary>
    Public Shared Sub TraversetblEventDelegate(entity As tblEventDelegate, visitor As EntitiesParentIterator)
        If entity.tblDLInvoice IsNot Nothing Then visitor.Visit(entity.tblDLInvoice)
        If entity.tblEventInterestSource IsNot Nothing Then visitor.Visit(entity.tblEventInterestSource)
        If entity.tblEventSchedule IsNot Nothing Then visitor.Visit(entity.tblEventSchedule)
        If entity.tblPupil IsNot Nothing Then visitor.Visit(entity.tblPupil)
        If entity.tblDebtor IsNot Nothing Then visitor.Visit(entity.tblDebtor)
        If entity.tblOnlineApplicationLine IsNot Nothing Then visitor.Visit(entity.tblOnlineApplicationLine)
    End Sub

    ''' <summary>
    ''' Add-on is visited before the delegate it belongs to.
    ''' </summary>
    Public Shared Sub TraversetblEventDelegateAddOn(entity As tblEventDelegateAddOn, visitor As EntitiesParentIterator)
        If entity.tblEventAddOn IsNot Nothing Then visitor.Visit(entity.tblEventAddOn)
        If entity.tblEventDelegate IsNot Nothing Then visitor.Visit(entity.tblEventDelegate)
    End Sub

    ''' <summary>
    ''' Three checks in the order schedule, school, contact.
    ''' </summary>
    Public Shared Sub TraversetblEventGroupBooking(entity As tblEventGroupBooking, visitor As EntitiesParentIterator)
        If entity.tblEventSchedule IsNot Nothing Then visitor.Visit(entity.tblEventSchedule)
        If entity.tblSchool IsNot Nothing Then visitor.Visit(entity.tblSchool)
        If entity.tblContact IsNot Nothing Then visitor.Visit(entity.tblContact)
    End Sub

    Public Shared Sub TraversetblEventInterestSource(entity As tblEventInterestSource, visitor As EntitiesParentIterator)
    End Sub

    Public Shared Sub TraversetblEventLevel(entity As tblEventLevel, visitor As EntitiesParentIterator)
    End Sub

    Public Shared Sub TraversetblEventPeriod(entity As tblEventPeriod, visitor As EntitiesParentIterator)
    End Sub

    ''' <summary>
    ''' Document first, event second.
    ''' </summary>
    Public Shared Sub TraversetblEventRelatedDocument(entity As tblEventRelatedDocument, visitor As EntitiesParentIterator)
        If entity.tblDocument IsNot Nothing Then visitor.Visit(entity.tblDocument)
        If entity.tblEvent IsNot Nothing Then visitor.Visit(entity.tblEvent)
    End Sub

    ''' <summary>
    ''' Three checks: event, cancel reason, contact. A schedule without a cancel reason simply skips
    ''' that call.
    ''' </summary>
    Public Shared Sub TraversetblEventSchedule(entity As tblEventSchedule, visitor As EntitiesParentIterator)
        If entity.tblEvent IsNot Nothing Then visitor.Visit(entity.tblEvent)
        If entity.tblEventCancelReason IsNot Nothing Then visitor.Visit(entity.tblEventCancelReason)
        If entity.tblContact IsNot Nothing Then visitor.Visit(entity.tblContact)
    End Sub

    ''' <summary>
    ''' Schedule, teacher, pay scale, each guarded separately.
    ''' </summary>
    Public Shared Sub TraversetblEventScheduleTeacher(entity As tblEventScheduleTeacher, visitor As EntitiesParentIterator)
        If entity.tblEventSchedule IsNot Nothing Then visitor.Visit(entity.tblEventSchedule)
        If entity.tblTeacher IsNot Nothing Then visitor.Visit(entity.tblTeacher)
        If entity.tblPayScale IsNot Nothing Then visitor.Visit(entity.tblPayScale)
    End Sub

    ''' <summary>
    ''' Only the four image properties are read, in ascending order 1 to 4. An event section with no
    ''' images causes no calls at all.
    ''' </summary>
    Public Shared Sub TraversetblEventSection(entity As tblEventSection, visitor As EntitiesParentIterator)
        If entity.tblMediaByEventSectionImage1 IsNot Nothing Then visitor.Visit(entity.tblMediaByEventSectionImage1)
        If entity.tblMediaByEventSectionImage2 IsNot Nothing Then visitor.Visit(entity.tblMediaByEventSectionImage2)
        If entity.tblMediaByEventSectionImage3 IsNot Nothing Then visitor.Visit(entity.tblMediaByEventSectionImage3)
        If entity.tblMediaByEventSectionImage4 IsNot Nothing Then visitor.Visit(entity.tblMediaByEventSectionImage4)
    End Sub

    ''' <summary>
    ''' Empty body: an event type passed in causes no calls.
    ''' </summary>
    Public Shared Sub TraversetblEventType(entity As tblEventType, visitor As EntitiesParentIterator)
    End Sub

    ''' <summary>
    ''' Three checks in the order exam board, teacher, pupil.
    ''' </summary>
    Public Shared Sub TraversetblExam(entity As tblExam, visitor As EntitiesParentIterator)
        If entity.tblExamBoard IsNot Nothing Then visitor.Visit(entity.tblExamBoard)
        If entity.tblTeacher IsNot Nothing Then visitor.Visit(entity.tblTeacher)
        If entity.tblPupil IsNot Nothing Then visitor.Visit(entity.tblPupil)
    End Sub

    Public Shared Sub TraversetblExamBoard(entity As tblExamBoard, visitor As EntitiesParentIterator)
    End Sub

    ''' <summary>
    ''' One check: only the VAT code is read.
    ''' </summary>
    Public Shared Sub TraversetblExpense(entity As tblExpense, visitor As EntitiesParentIterator)
        If entity.tblVATCode IsNot Nothing Then visitor.Visit(entity.tblVATCode)
    End Sub

    Public Shared Sub TraversetblExternalBadDebt(entity As tblExternalBadDebt, visitor As EntitiesParentIterator)
        ' At most one call, carrying the debtor.
        If entity.tblDebtor IsNot Nothing Then visitor.Visit(entity.tblDebtor)
    End Sub

    ''' <summary>
    ''' Empty body; no reference is read for an overdue letter.
    ''' </summary>
    Public Shared Sub TraversetblExternalOverdueLetter(entity As tblExternalOverdueLetter, visitor As EntitiesParentIterator)
    End Sub

    Public Shared Sub TraversetblExternalPupil(entity As tblExternalPupil, visitor As EntitiesParentIterator)
    End Sub

    Public Shared Sub TraversetblExternalSyncBatch(entity As tblExternalSyncBatch, visitor As EntitiesParentIterator)
    End Sub

    Public Shared Sub TraversetblExternalSyncBatchItem(entity As tblExternalSyncBatchItem, visitor As EntitiesParentIterator)
        ' A batch item reaches its batch through this single check.
        If entity.tblExternalSyncBatch IsNot Nothing Then visitor.Visit(entity.tblExternalSyncBatch)
    End Sub

    Public Shared Sub TraversetblFaculty(entity As tblFaculty, visitor As EntitiesParentIterator)
    End Sub

    Public Shared Sub TraversetblFinancialPeriod(entity As tblFinancialPeriod, visitor As EntitiesParentIterator)
        ' A period yields at most one call, carrying its financial year; the year's own method
        ' below is empty.
        If entity.tblFinancialYear IsNot Nothing Then visitor.Visit(entity.tblFinancialYear)
    End Sub

    Public Shared Sub TraversetblFinancialYear(entity As tblFinancialYear, visitor As EntitiesParentIterator)
    End Sub

    Public Shared Sub TraversetblFunctionLog(entity As tblFunctionLog, visitor As EntitiesParentIterator)
        ' One check: the user is visited when set.
        If entity.tblUser IsNot Nothing Then visitor.Visit(entity.tblUser)
    End Sub

    Public Shared Sub TraversetblFunding(entity As tblFunding, visitor As EntitiesParentIterator)
    End Sub

    Public Shared Sub TraversetblGenre(entity As tblGenre, visitor As EntitiesParentIterator)
    End Sub

    ''' <summary>
    ''' The two school references are read through separate properties, the applicant school and the
    ''' referred-to school; both are visited when set, even if they hold the same object.
    ''' </summary>
    Public Shared Sub TraversetblGovApplication(entity As tblGovApplication, visitor As EntitiesParentIterator)
        If entity.tblGovernor IsNot Nothing Then visitor.Visit(entity.tblGovernor)
        If entity.tblSchoolBySchoolID IsNot Nothing Then visitor.Visit(entity.tblSchoolBySchoolID)
        If entity.tblSchoolByReferredToSchoolID IsNot Nothing Then visitor.Visit(entity.tblSchoolByReferredToSchoolID)
        If entity.tblSchoolType IsNot Nothing Then visitor.Visit(entity.tblSchoolType)
    End Sub

    ''' <summary>
    ''' Four checks: finish reason, governance type, school, governor.
    ''' </summary>
    Public Shared Sub TraversetblGovAppointment(entity As tblGovAppointment, visitor As EntitiesParentIterator)
        If entity.tblGovFinishReason IsNot Nothing Then visitor.Visit(entity.tblGovFinishReason)
        If entity.tblGovType IsNot Nothing Then visitor.Visit(entity.tblGovType)
        If entity.tblSchool IsNot Nothing Then visitor.Visit(entity.tblSchool)
        If entity.tblGovernor IsNot Nothing Then visitor.Visit(entity.tblGovernor)
    End Sub

    Public Shared Sub TraversetblGovApptPosition(entity As tblGovApptPosition, visitor As EntitiesParentIterator)
        ' Appointment before position.
        If entity.tblGovAppointment IsNot Nothing Then visitor.Visit(entity.tblGovAppointment)
        If entity.tblGovPosition IsNot Nothing Then visitor.Visit(entity.tblGovPosition)
    End Sub

    ''' <summary>
    ''' Governance type before school.
    ''' </summary>
    Public Shared Sub TraversetblGovComposition(entity As tblGovComposition, visitor As EntitiesParentIterator)
        If entity.tblGovType IsNot Nothing Then visitor.Visit(entity.tblGovType)
        If entity.tblSchool IsNot Nothing Then visitor.Visit(entity.tblSchool)
    End Sub

    ''' <summary>
    ''' Document type first, then governor.
    ''' </summary>
    Public Shared Sub TraversetblGovDisclosureDoc(entity As tblGovDisclosureDoc, visitor As EntitiesParentIterator)
        If entity.tblGovDisclosureDocType IsNot Nothing Then visitor.Visit(entity.tblGovDisclosureDocType)
        If entity.tblGovernor IsNot Nothing Then visitor.Visit(entity.tblGovernor)
    End Sub

    Public Shared Sub TraversetblGovDisclosureDocType(entity As tblGovDisclosureDocType, visitor As EntitiesParentIterator)
    End Sub

    ''' <summary>
    ''' Contact before ethnic group; either may be Nothing without affecting the other.
    ''' </summary>
    Public Shared Sub TraversetblGovernor(entity As tblGovernor, visitor As EntitiesParentIterator)
        If entity.tblContact IsNot Nothing Then visitor.Visit(entity.tblContact)
        If entity.tblEthnicGroup IsNot Nothing Then visitor.Visit(entity.tblEthnicGroup)
    End Sub

    Public Shared Sub TraversetblGovFinishReason(entity As tblGovFinishReason, visitor As EntitiesParentIterator)
    End Sub

    Public Shared Sub TraversetblGovMeeting(entity As tblGovMeeting, visitor As EntitiesParentIterator)
        ' One check: the school is visited when set.
        If entity.tblSchool IsNot Nothing Then visitor.Visit(entity.tblSchool)
    End Sub

    Public Shared Sub TraversetblGovMeetingAttendee(entity As tblGovMeetingAttendee, visitor As EntitiesParentIterator)
        ' Meeting first, then governor.
        If entity.tblGovMeeting IsNot Nothing Then visitor.Visit(entity.tblGovMeeting)
        If entity.tblGovernor IsNot Nothing Then visitor.Visit(entity.tblGovernor)
    End Sub

    ''' <summary>
    ''' Position before school.
    ''' </summary>
    Public Shared Sub TraversetblGovPosComposition(entity As tblGovPosComposition, visitor As EntitiesParentIterator)
        If entity.tblGovPosition IsNot Nothing Then visitor.Visit(entity.tblGovPosition)
        If entity.tblSchool IsNot Nothing Then visitor.Visit(entity.tblSchool)
    End Sub

    Public Shared Sub TraversetblGovPosition(entity As tblGovPosition, visitor As EntitiesParentIterator)
    End Sub

    Public Shared Sub TraversetblGovType(entity As tblGovType, visitor As EntitiesParentIterator)
    End Sub

    ''' <summary>
    ''' Ten checks; teacher is last and contact ninth. Example: a group with genre and teacher set
    ''' gives two calls, genre then teacher.
    ''' </summary>
    Public Shared Sub TraversetblGroup(entity As tblGroup, visitor As EntitiesParentIterator)
        If entity.tblActivityRate IsNot Nothing Then visitor.Visit(entity.tblActivityRate)
        If entity.tblArea IsNot Nothing Then visitor.Visit(entity.tblArea)
        If entity.tblBillingType IsNot Nothing Then visitor.Visit(entity.tblBillingType)
        If entity.tblDepartment IsNot Nothing Then visitor.Visit(entity.tblDepartment)
        If entity.tblFunding IsNot Nothing Then visitor.Visit(entity.tblFunding)
        If entity.tblGenre IsNot Nothing Then visitor.Visit(entity.tblGenre)
        If entity.tblLedgerCode IsNot Nothing Then visitor.Visit(entity.tblLedgerCode)
        If entity.tblVATCode IsNot Nothing Then visitor.Visit(entity.tblVATCode)
        If entity.tblContact IsNot Nothing Then visitor.Visit(entity.tblContact)
        If entity.tblTeacher IsNot Nothing Then visitor.Visit(entity.tblTeacher)
    End Sub

    ''' <summary>
    ''' Eight checks; group and pupil come after the route, stop, leave reason and loan references,
    ''' and subject is last.
    ''' </summary>
    Public Shared Sub TraversetblGroupMember(entity As tblGroupMember, visitor As EntitiesParentIterator)
        If entity.tblBillingType IsNot Nothing Then visitor.Visit(entity.tblBillingType)
        If entity.tblCoachRoute IsNot Nothing Then visitor.Visit(entity.tblCoachRoute)
        If entity.tblCoachRouteStop IsNot Nothing Then visitor.Visit(entity.tblCoachRouteStop)
        If entity.tblLeaveReason IsNot Nothing Then visitor.Visit(entity.tblLeaveReason)
        If entity.tblResourceHireLoan IsNot Nothing Then visitor.Visit(entity.tblResourceHireLoan)
        If entity.tblGroup IsNot Nothing Then visitor.Visit(entity.tblGroup)
        If entity.tblPupil IsNot Nothing Then visitor.Visit(entity.tblPupil)
        If entity.tblSubject IsNot Nothing Then visitor.Visit(entity.tblSubject)
    End Sub

    ''' <summary>
    ''' Ten checks, including two invoice references and two remission references. Example: sponsor
    ''' invoice and invoice both set to one invoice object gives two Visit calls with that object,
    ''' the sponsor one first.
    ''' </summary>
    Public Shared Sub TraversetblGroupMemberBillingPeriod(entity As tblGroupMemberBillingPeriod, visitor As EntitiesParentIterator)
        If entity.tblBillingPeriod IsNot Nothing Then visitor.Visit(entity.tblBillingPeriod)
        If entity.tblDLInvoiceBySponsorInvoiceTransID IsNot Nothing Then visitor.Visit(entity.tblDLInvoiceBySponsorInvoiceTransID)
        If entity.tblDLInvoiceByInvoiceTransID IsNot Nothing Then visitor.Visit(entity.tblDLInvoiceByInvoiceTransID)
        If entity.tblFunding IsNot Nothing Then visitor.Visit(entity.tblFunding)
        If entity.tblGroupMember IsNot Nothing Then visitor.Visit(entity.tblGroupMember)
        If entity.tblSponsor IsNot Nothing Then visitor.Visit(entity.tblSponsor)
        If entity.tblActivityRate IsNot Nothing Then visitor.Visit(entity.tblActivityRate)
        If entity.tblDebtor IsNot Nothing Then visitor.Visit(entity.tblDebtor)
        ' The two remission properties are checked last, remission before payer remission.
        If entity.tblRemissionByRemission IsNot Nothing Then visitor.Visit(entity.tblRemissionByRemission)
        If entity.tblRemissionByPayerRemission IsNot Nothing Then visitor.Visit(entity.tblRemissionByPayerRemission)
    End Sub

    ''' <summary>
    ''' The other twelve-check method. Group member is fourth, pupil eighth and the online
    ''' application line last, so a waiting list entry that names both a group and a member produces
    ''' the group call first.
    ''' </summary>
    Public Shared Sub TraversetblGroupWaitingList(entity As tblGroupWaitingList, visitor As EntitiesParentIterator)
        If entity.tblActivityRate IsNot Nothing Then visitor.Visit(entity.tblActivityRate)
        If entity.tblBillingType IsNot Nothing Then visitor.Visit(entity.tblBillingType)
        If entity.tblGroup IsNot Nothing Then visitor.Visit(entity.tblGroup)
        If entity.tblGroupMember IsNot Nothing Then visitor.Visit(entity.tblGroupMember)
        If entity.tblPayslip IsNot Nothing Then visitor.Visit(entity.tblPayslip)
        If entity.tblResourceGroup IsNot Nothing Then visitor.Visit(entity.tblResourceGroup)
        If entity.tblTeacher IsNot Nothing Then visitor.Visit(entity.tblTeacher)
        If entity.tblPupil IsNot Nothing Then visitor.Visit(entity.tblPupil)
        If entity.tblDebtor IsNot Nothing Then visitor.Visit(entity.tblDebtor)
        If entity.tblRemission IsNot Nothing Then visitor.Visit(entity.tblRemission)
        If entity.tblSubject IsNot Nothing Then visitor.Visit(entity.tblSubject)
        If entity.tblOnlineApplicationLine IsNot Nothing Then visitor.Visit(entity.tblOnlineApplicationLine)
    End Sub

    Public Shared Sub TraversetblInterestPaid(entity As tblInterestPaid, visitor As EntitiesParentIterator)
        ' One check: only the bank is read.
        If entity.tblBank IsNot Nothing Then visitor.Visit(entity.tblBank)
    End Sub

    Public Shared Sub TraversetblInterestReceived(entity As tblInterestReceived, visitor As EntitiesParentIterator)
        ' Same single bank check as the method above.
        If entity.tblBank IsNot Nothing Then visitor.Visit(entity.tblBank)
    End Sub

    ''' <summary>
    ''' Billing period is visited before debtor.
    ''' </summary>
    Public Shared Sub TraversetblInternalBilling(entity As tblInternalBilling, visitor As EntitiesParentIterator)
        If entity.tblBillingPeriod IsNot Nothing Then visitor.Visit(entity.tblBillingPeriod)
        If entity.tblDebtor IsNot Nothing Then visitor.Visit(entity.tblDebtor)
    End Sub

    ''' <summary>
    ''' Four checks: department, billing header, ledger code, VAT code.
    ''' </summary>
    Public Shared Sub TraversetblInternalBillingLine(entity As tblInternalBillingLine, visitor As EntitiesParentIterator)
        If entity.tblDepartment IsNot Nothing Then visitor.Visit(entity.tblDepartment)
        If entity.tblInternalBilling IsNot Nothing Then visitor.Visit(entity.tblInternalBilling)
        If entity.tblLedgerCode IsNot Nothing Then visitor.Visit(entity.tblLedgerCode)
        If entity.tblVATCode IsNot Nothing Then visitor.Visit(entity.tblVATCode)
    End Sub

    Public Shared Sub TraversetblInvalidLogIn(entity As tblInvalidLogIn, visitor As EntitiesParentIterator)
    End Sub

    ''' <summary>
    ''' Empty body; an invoice set produces no calls even though several methods above visit invoice
    ''' sets.
    ''' </summary>
    Public Shared Sub TraversetblInvoiceSet(entity As tblInvoiceSet, visitor As EntitiesParentIterator)
    End Sub

    Public Shared Sub TraversetblJobRole(entity As tblJobRole, visitor As EntitiesParentIterator)
    End Sub

    ''' <summary>
    ''' Empty body: a journal passed in causes no calls.
    ''' </summary>
    Public Shared Sub TraversetblJournal(entity As tblJournal, visitor As EntitiesParentIterator)
    End Sub

    ''' <summary>
    ''' Seven checks; the journal header is fourth, between department and ledger code, and debtor
    ''' is last.
    ''' </summary>
    Public Shared Sub TraversetblJournalLine(entity As tblJournalLine, visitor As EntitiesParentIterator)
        If entity.tblBillingPeriod IsNot Nothing Then visitor.Visit(entity.tblBillingPeriod)
        If entity.tblCreditReason IsNot Nothing Then visitor.Visit(entity.tblCreditReason)
        If entity.tblDepartment IsNot Nothing Then visitor.Visit(entity.tblDepartment)
        If entity.tblJournal IsNot Nothing Then visitor.Visit(entity.tblJournal)
        If entity.tblLedgerCode IsNot Nothing Then visitor.Visit(entity.tblLedgerCode)
        If entity.tblInvoiceSet IsNot Nothing Then visitor.Visit(entity.tblInvoiceSet)
        If entity.tblDebtor IsNot Nothing Then visitor.Visit(entity.tblDebtor)
    End Sub

    Public Shared Sub TraversetblLeaveReason(entity As tblLeaveReason, visitor As EntitiesParentIterator)
    End Sub

    Public Shared Sub TraversetblLedgerAllocation(entity As tblLedgerAllocation, visitor As EntitiesParentIterator)
    End Sub

    ''' <summary>
    ''' Empty body, so a ledger code passed in yields no calls, though many of the methods above
    ''' pass ledger codes to the visitor.
    ''' </summary>
    Public Shared Sub TraversetblLedgerCode(entity As tblLedgerCode, visitor As EntitiesParentIterator)
    End Sub

End Class
End Namespace
