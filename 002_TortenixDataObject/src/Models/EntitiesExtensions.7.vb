' Walks one step out from a single entity of the data model. Each Traverse method takes an entity
' and an EntitiesIterator, and passes every non-null single reference and every element of every
' non-null collection on that entity to visitor.Visit, in a fixed order. The methods do not call
' one another or recurse, so whether the walk goes further depends on what Visit does with each
' object it receives. Many links run both ways, such as an online application and its lines, so a
' visitor that keeps walking from the objects it is handed needs its own record of objects already
' seen for the walk to end. Nothing here removes duplicates, so one object reachable through two
' navigation properties reaches the visitor twice.
Namespace Models
Partial Public Class EntitiesExtensions
    ''' <summary>
    ''' Hands the visitor every object in each of the ledger code's twenty-two child collections,
    ''' one collection after another. The order of the blocks is the order in which the visitor sees
    ''' objects, so reordering them changes any output that depends on order. The entity argument
    ''' must not be Nothing, because the first property read would then throw a
    ''' NullReferenceException.
    ''' </summary>
    Public Shared Sub TraversetblLedgerCode(entity As tblLedgerCode, visitor As EntitiesIterator)
        ' A Nothing collection is skipped rather than iterated, because For Each over Nothing
        ' would throw. An empty collection runs zero iterations, so both cases send nothing to the
        ' visitor.
        If entity.tblActivities IsNot Nothing Then
            For Each item In entity.tblActivities
                visitor.Visit(item)
            Next
        End If
        If entity.tblCoachRoutes IsNot Nothing Then
            For Each item In entity.tblCoachRoutes
                visitor.Visit(item)
            Next
        End If
        If entity.tblDLCreditLines IsNot Nothing Then
            For Each item In entity.tblDLCreditLines
                visitor.Visit(item)
            Next
        End If
        If entity.tblDLCreditLineSubmissions IsNot Nothing Then
            For Each item In entity.tblDLCreditLineSubmissions
                visitor.Visit(item)
            Next
        End If
        If entity.tblInternalBillingLines IsNot Nothing Then
            For Each item In entity.tblInternalBillingLines
                visitor.Visit(item)
            Next
        End If
        If entity.tblJournalLines IsNot Nothing Then
            For Each item In entity.tblJournalLines
                visitor.Visit(item)
            Next
        End If
        If entity.tblPayslipSubLines IsNot Nothing Then
            For Each item In entity.tblPayslipSubLines
                visitor.Visit(item)
            Next
        End If
        If entity.tblProducts IsNot Nothing Then
            For Each item In entity.tblProducts
                visitor.Visit(item)
            Next
        End If
        If entity.tblPupilTuitionCredits IsNot Nothing Then
            For Each item In entity.tblPupilTuitionCredits
                visitor.Visit(item)
            Next
        End If
        If entity.tblResourceGroups IsNot Nothing Then
            For Each item In entity.tblResourceGroups
                visitor.Visit(item)
            Next
        End If
        If entity.tblSchoolBillings IsNot Nothing Then
            For Each item In entity.tblSchoolBillings
                visitor.Visit(item)
            Next
        End If
        If entity.tblSubscriptions IsNot Nothing Then
            For Each item In entity.tblSubscriptions
                visitor.Visit(item)
            Next
        End If
        If entity.tblSubscriptionApplications IsNot Nothing Then
            For Each item In entity.tblSubscriptionApplications
                visitor.Visit(item)
            Next
        End If
        If entity.tblTeacherPayments IsNot Nothing Then
            For Each item In entity.tblTeacherPayments
                visitor.Visit(item)
            Next
        End If
        If entity.tblActivityRates IsNot Nothing Then
            For Each item In entity.tblActivityRates
                visitor.Visit(item)
            Next
        End If
        If entity.tblEvents IsNot Nothing Then
            For Each item In entity.tblEvents
                visitor.Visit(item)
            Next
        End If
        If entity.tblGroups IsNot Nothing Then
            For Each item In entity.tblGroups
                visitor.Visit(item)
            Next
        End If
        ' These two collections are reached through different properties, and nothing stops one
        ' parameter row from being in both. Such a row is passed to the visitor once from each
        ' block.
        If entity.tblParameterFinanceByDefaultLedgerCodeForHires IsNot Nothing Then
            For Each item In entity.tblParameterFinanceByDefaultLedgerCodeForHires
                visitor.Visit(item)
            Next
        End If
        If entity.tblParameterFinanceByDDLedgerCodeID IsNot Nothing Then
            For Each item In entity.tblParameterFinanceByDDLedgerCodeID
                visitor.Visit(item)
            Next
        End If
        If entity.tblDebtorBillingAdjustments IsNot Nothing Then
            For Each item In entity.tblDebtorBillingAdjustments
                visitor.Visit(item)
            Next
        End If
        If entity.tblDLInvoiceLines IsNot Nothing Then
            For Each item In entity.tblDLInvoiceLines
                visitor.Visit(item)
            Next
        End If
        If entity.tblTeacherPayClaims IsNot Nothing Then
            For Each item In entity.tblTeacherPayClaims
                visitor.Visit(item)
            Next
        End If
    End Sub
    ''' <summary>
    ''' Visits the prospectus's activities, centres and schools, in that order. All three are
    ''' collections, so a prospectus with none of them loaded produces no visits.
    ''' </summary>
    Public Shared Sub TraversetblLiveProspectu(entity As tblLiveProspectu, visitor As EntitiesIterator)
        If entity.tblLiveProspectusActivities IsNot Nothing Then
            For Each item In entity.tblLiveProspectusActivities
                visitor.Visit(item)
            Next
        End If
        If entity.tblCentres IsNot Nothing Then
            For Each item In entity.tblCentres
                visitor.Visit(item)
            Next
        End If
        If entity.tblSchools IsNot Nothing Then
            For Each item In entity.tblSchools
                visitor.Visit(item)
            Next
        End If
    End Sub
    ''' <summary>
    ''' Mixes single references and one collection: the eight single references are visited first,
    ''' each only when set, and then every online application line in the trailing collection.
    ''' </summary>
    Public Shared Sub TraversetblLiveProspectusActivity(entity As tblLiveProspectusActivity, visitor As EntitiesIterator)
        If entity.tblActivity IsNot Nothing Then
            visitor.Visit(entity.tblActivity)
        End If
        If entity.tblBillingType IsNot Nothing Then
            visitor.Visit(entity.tblBillingType)
        End If
        If entity.tblLiveProspectu IsNot Nothing Then
            visitor.Visit(entity.tblLiveProspectu)
        End If
        ' The four activity-rate references are independent properties. When two of them hold the
        ' same rate object, the visitor receives it once per property; for example, rate 1 and
        ' rate 3 set to one object yields two visits of it.
        If entity.tblActivityRateByActivityRate1 IsNot Nothing Then
            visitor.Visit(entity.tblActivityRateByActivityRate1)
        End If
        If entity.tblActivityRateByActivityRate2 IsNot Nothing Then
            visitor.Visit(entity.tblActivityRateByActivityRate2)
        End If
        If entity.tblActivityRateByActivityRate3 IsNot Nothing Then
            visitor.Visit(entity.tblActivityRateByActivityRate3)
        End If
        If entity.tblActivityRateByActivityRate4 IsNot Nothing Then
            visitor.Visit(entity.tblActivityRateByActivityRate4)
        End If
        If entity.tblSubject IsNot Nothing Then
            visitor.Visit(entity.tblSubject)
        End If
        If entity.tblOnlineApplicationLines IsNot Nothing Then
            For Each item In entity.tblOnlineApplicationLines
                visitor.Visit(item)
            Next
        End If
    End Sub
    ''' <summary>
    ''' Only the two self-references are followed, so the visitor sees at most two other live users.
    ''' If either property refers back to the entity itself, the visitor is handed the object it
    ''' started from.
    ''' </summary>
    Public Shared Sub TraversetblLiveUser(entity As tblLiveUser, visitor As EntitiesIterator)
        If entity.tblLiveUser1 IsNot Nothing Then
            visitor.Visit(entity.tblLiveUser1)
        End If
        If entity.tblLiveUser2 IsNot Nothing Then
            visitor.Visit(entity.tblLiveUser2)
        End If
    End Sub
    ''' <summary>
    ''' Empty body: no relation is followed, so a loan never leads to a call on the visitor.
    ''' </summary>
    Public Shared Sub TraversetblLoan(entity As tblLoan, visitor As EntitiesIterator)
    End Sub
    ''' <summary>
    ''' Also empty, so a lookup ends the walk at this point.
    ''' </summary>
    Public Shared Sub TraversetblLookup(entity As tblLookup, visitor As EntitiesIterator)
    End Sub
    ''' <summary>
    ''' The four image collections, the event-image collection and the two partner-image collections
    ''' are each visited in full, with the single media type visited between them. One event using
    ''' this media in several roles shows up once for each collection it is in.
    ''' </summary>
    Public Shared Sub TraversetblMedia(entity As tblMedia, visitor As EntitiesIterator)
        If entity.tblEventSectionByEventSectionImage1 IsNot Nothing Then
            For Each item In entity.tblEventSectionByEventSectionImage1
                visitor.Visit(item)
            Next
        End If
        If entity.tblEventSectionByEventSectionImage2 IsNot Nothing Then
            For Each item In entity.tblEventSectionByEventSectionImage2
                visitor.Visit(item)
            Next
        End If
        If entity.tblEventSectionByEventSectionImage3 IsNot Nothing Then
            For Each item In entity.tblEventSectionByEventSectionImage3
                visitor.Visit(item)
            Next
        End If
        If entity.tblEventSectionByEventSectionImage4 IsNot Nothing Then
            For Each item In entity.tblEventSectionByEventSectionImage4
                visitor.Visit(item)
            Next
        End If
        If entity.tblMediaType IsNot Nothing Then
            visitor.Visit(entity.tblMediaType)
        End If
        If entity.tblEventByEventImage IsNot Nothing Then
            For Each item In entity.tblEventByEventImage
                visitor.Visit(item)
            Next
        End If
        If entity.tblEventByPartner1Image IsNot Nothing Then
            For Each item In entity.tblEventByPartner1Image
                visitor.Visit(item)
            Next
        End If
        If entity.tblEventByPartner2Image IsNot Nothing Then
            For Each item In entity.tblEventByPartner2Image
                visitor.Visit(item)
            Next
        End If
    End Sub
    ''' <summary>
    ''' Visits every media item of this type. Together with the media-type reference followed from
    ''' tblMedia, this forms a two-way link that a recursive visitor would bounce across unless it
    ''' tracks what it has seen.
    ''' </summary>
    Public Shared Sub TraversetblMediaType(entity As tblMediaType, visitor As EntitiesIterator)
        If entity.tblMedias IsNot Nothing Then
            For Each item In entity.tblMedias
                visitor.Visit(item)
            Next
        End If
    End Sub
    ''' <summary>
    ''' Follows only the contact reference, so an entity with no contact set produces no visit.
    ''' </summary>
    Public Shared Sub TraversetblNTC(entity As tblNTC, visitor As EntitiesIterator)
        If entity.tblContact IsNot Nothing Then
            visitor.Visit(entity.tblContact)
        End If
    End Sub
    ''' <summary>
    ''' Same shape as the method above, for the other entity type.
    ''' </summary>
    Public Shared Sub TraversetblNTD(entity As tblNTD, visitor As EntitiesIterator)
        If entity.tblContact IsNot Nothing Then
            visitor.Visit(entity.tblContact)
        End If
    End Sub
    ''' <summary>
    ''' Visits every inspection in the grade's collection. The inspection traverser leads back to
    ''' its grade, which closes a loop between the two.
    ''' </summary>
    Public Shared Sub TraversetblOfstedGrade(entity As tblOfstedGrade, visitor As EntitiesIterator)
        If entity.tblOfstedInspections IsNot Nothing Then
            For Each item In entity.tblOfstedInspections
                visitor.Visit(item)
            Next
        End If
    End Sub
    ''' <summary>
    ''' Visits the school and then the grade. Either may be unset, so one call results in zero, one
    ''' or two visits.
    ''' </summary>
    Public Shared Sub TraversetblOfstedInspection(entity As tblOfstedInspection, visitor As EntitiesIterator)
        If entity.tblSchool IsNot Nothing Then
            visitor.Visit(entity.tblSchool)
        End If
        If entity.tblOfstedGrade IsNot Nothing Then
            visitor.Visit(entity.tblOfstedGrade)
        End If
    End Sub
    ''' <summary>
    ''' Only the lines are followed. Each line links back to its application through the line
    ''' traverser below.
    ''' </summary>
    Public Shared Sub TraversetblOnlineApplication(entity As tblOnlineApplication, visitor As EntitiesIterator)
        If entity.tblOnlineApplicationLines IsNot Nothing Then
            For Each item In entity.tblOnlineApplicationLines
                visitor.Visit(item)
            Next
        End If
    End Sub
    ''' <summary>
    ''' Visits the event add-on before the owning application line. The line's own add-on collection
    ''' leads back here, so the pair references each other.
    ''' </summary>
    Public Shared Sub TraversetblOnlineApplicationAddOn(entity As tblOnlineApplicationAddOn, visitor As EntitiesIterator)
        If entity.tblEventAddOn IsNot Nothing Then
            visitor.Visit(entity.tblEventAddOn)
        End If
        If entity.tblOnlineApplicationLine IsNot Nothing Then
            visitor.Visit(entity.tblOnlineApplicationLine)
        End If
    End Sub
    ''' <summary>
    ''' Fourteen single references and four collections, each guarded on its own, so any subset may
    ''' be unset without error. The visitor receives at most one object per single reference.
    ''' </summary>
    Public Shared Sub TraversetblOnlineApplicationLine(entity As tblOnlineApplicationLine, visitor As EntitiesIterator)
        If entity.tblActivity IsNot Nothing Then
            visitor.Visit(entity.tblActivity)
        End If
        If entity.tblActivityRate IsNot Nothing Then
            visitor.Visit(entity.tblActivityRate)
        End If
        If entity.tblAssessment IsNot Nothing Then
            visitor.Visit(entity.tblAssessment)
        End If
        If entity.tblBillingType IsNot Nothing Then
            visitor.Visit(entity.tblBillingType)
        End If
        If entity.tblContact IsNot Nothing Then
            visitor.Visit(entity.tblContact)
        End If
        ' Collections are interleaved with single references rather than grouped. As a result, the
        ' delegates are visited between the contact and the interest source.
        If entity.tblEventDelegates IsNot Nothing Then
            For Each item In entity.tblEventDelegates
                visitor.Visit(item)
            Next
        End If
        If entity.tblEventInterestSource IsNot Nothing Then
            visitor.Visit(entity.tblEventInterestSource)
        End If
        If entity.tblEventSchedule IsNot Nothing Then
            visitor.Visit(entity.tblEventSchedule)
        End If
        If entity.tblGroupWaitingLists IsNot Nothing Then
            For Each item In entity.tblGroupWaitingLists
                visitor.Visit(item)
            Next
        End If
        If entity.tblLiveProspectusActivity IsNot Nothing Then
            visitor.Visit(entity.tblLiveProspectusActivity)
        End If
        If entity.tblOnlineApplication IsNot Nothing Then
            visitor.Visit(entity.tblOnlineApplication)
        End If
        If entity.tblOnlineApplicationAddOns IsNot Nothing Then
            For Each item In entity.tblOnlineApplicationAddOns
                visitor.Visit(item)
            Next
        End If
        ' The two relationship-type references are visited separately. When both hold the same
        ' type object, that object reaches the visitor twice.
        If entity.tblRelationshipTypeByParent1RelationshipType IsNot Nothing Then
            visitor.Visit(entity.tblRelationshipTypeByParent1RelationshipType)
        End If
        If entity.tblRelationshipTypeByParent2RelationshipType IsNot Nothing Then
            visitor.Visit(entity.tblRelationshipTypeByParent2RelationshipType)
        End If
        If entity.tblRemission IsNot Nothing Then
            visitor.Visit(entity.tblRemission)
        End If
        If entity.tblSchool IsNot Nothing Then
            visitor.Visit(entity.tblSchool)
        End If
        If entity.tblSubject IsNot Nothing Then
            visitor.Visit(entity.tblSubject)
        End If
        If entity.tblPupilWaitingLists IsNot Nothing Then
            For Each item In entity.tblPupilWaitingLists
                visitor.Visit(item)
            Next
        End If
    End Sub
    ''' <summary>
    ''' Empty body, so a consent record never leads to a call on the visitor from here.
    ''' </summary>
    Public Shared Sub TraversetblOnlineApplicationLineConsent(entity As tblOnlineApplicationLineConsent, visitor As EntitiesIterator)
    End Sub
    ''' <summary>
    ''' Visits the billing type, the invoice, every tuition line, the debtor and then the remission.
    ''' Each line points back to this tuition through the line traverser.
    ''' </summary>
    Public Shared Sub TraversetblOnlineTuition(entity As tblOnlineTuition, visitor As EntitiesIterator)
        If entity.tblBillingType IsNot Nothing Then
            visitor.Visit(entity.tblBillingType)
        End If
        If entity.tblDLInvoice IsNot Nothing Then
            visitor.Visit(entity.tblDLInvoice)
        End If
        If entity.tblOnlineTuitionLines IsNot Nothing Then
            For Each item In entity.tblOnlineTuitionLines
                visitor.Visit(item)
            Next
        End If
        If entity.tblDebtor IsNot Nothing Then
            visitor.Visit(entity.tblDebtor)
        End If
        If entity.tblRemission IsNot Nothing Then
            visitor.Visit(entity.tblRemission)
        End If
    End Sub
    ''' <summary>
    ''' Eleven single references and one collection. The pupil-tuition collection sits in the
    ''' middle, so its items are visited before the activity rate, contact, teacher and pupil.
    ''' </summary>
    Public Shared Sub TraversetblOnlineTuitionLine(entity As tblOnlineTuitionLine, visitor As EntitiesIterator)
        If entity.tblActivity IsNot Nothing Then
            visitor.Visit(entity.tblActivity)
        End If
        If entity.tblActivityPlan IsNot Nothing Then
            visitor.Visit(entity.tblActivityPlan)
        End If
        If entity.tblEthnicGroup IsNot Nothing Then
            visitor.Visit(entity.tblEthnicGroup)
        End If
        If entity.tblFunding IsNot Nothing Then
            visitor.Visit(entity.tblFunding)
        End If
        If entity.tblOnlineTuition IsNot Nothing Then
            visitor.Visit(entity.tblOnlineTuition)
        End If
        If entity.tblProspectu IsNot Nothing Then
            visitor.Visit(entity.tblProspectu)
        End If
        If entity.tblResourceGroup IsNot Nothing Then
            visitor.Visit(entity.tblResourceGroup)
        End If
        If entity.tblPupilTuitions IsNot Nothing Then
            For Each item In entity.tblPupilTuitions
                visitor.Visit(item)
            Next
        End If
        If entity.tblActivityRate IsNot Nothing Then
            visitor.Visit(entity.tblActivityRate)
        End If
        If entity.tblContact IsNot Nothing Then
            visitor.Visit(entity.tblContact)
        End If
        If entity.tblTeacher IsNot Nothing Then
            visitor.Visit(entity.tblTeacher)
        End If
        If entity.tblPupil IsNot Nothing Then
            visitor.Visit(entity.tblPupil)
        End If
    End Sub
    ''' <summary>
    ''' Visits the department, every opportunity line and every quote, then the two contact
    ''' references and the user, in that order.
    ''' </summary>
    Public Shared Sub TraversetblOpportunity(entity As tblOpportunity, visitor As EntitiesIterator)
        If entity.tblDepartment IsNot Nothing Then
            visitor.Visit(entity.tblDepartment)
        End If
        If entity.tblOpportunityLines IsNot Nothing Then
            For Each item In entity.tblOpportunityLines
                visitor.Visit(item)
            Next
        End If
        If entity.tblQuotes IsNot Nothing Then
            For Each item In entity.tblQuotes
                visitor.Visit(item)
            Next
        End If
        ' Contact and account are separate references to contact objects. When they hold the same
        ' object, it is visited twice.
        If entity.tblContactByContactID IsNot Nothing Then
            visitor.Visit(entity.tblContactByContactID)
        End If
        If entity.tblContactByAccountID IsNot Nothing Then
            visitor.Visit(entity.tblContactByAccountID)
        End If
        If entity.tblUser IsNot Nothing Then
            visitor.Visit(entity.tblUser)
        End If
    End Sub
    ''' <summary>
    ''' Follows the line back to its opportunity and on to its product. The opportunity traverser
    ''' visits this line in turn.
    ''' </summary>
    Public Shared Sub TraversetblOpportunityLine(entity As tblOpportunityLine, visitor As EntitiesIterator)
        If entity.tblOpportunity IsNot Nothing Then
            visitor.Visit(entity.tblOpportunity)
        End If
        If entity.tblProduct IsNot Nothing Then
            visitor.Visit(entity.tblProduct)
        End If
    End Sub
    ''' <summary>
    ''' Visits the department and then the three expense references in order. If two or more of
    ''' these properties hold one expense object, it is visited once per property.
    ''' </summary>
    Public Shared Sub TraversetblParameterAccounting(entity As tblParameterAccounting, visitor As EntitiesIterator)
        If entity.tblDepartment IsNot Nothing Then
            visitor.Visit(entity.tblDepartment)
        End If
        If entity.tblExpenseByBankChargesExp IsNot Nothing Then
            visitor.Visit(entity.tblExpenseByBankChargesExp)
        End If
        If entity.tblExpenseByBankInterestPaidExp IsNot Nothing Then
            visitor.Visit(entity.tblExpenseByBankInterestPaidExp)
        End If
        If entity.tblExpenseByBankInterestReceivedExp IsNot Nothing Then
            visitor.Visit(entity.tblExpenseByBankInterestReceivedExp)
        End If
    End Sub
    ''' <summary>
    ''' Empty body, so no relation is followed for this parameter set.
    ''' </summary>
    Public Shared Sub TraversetblParameterEducation(entity As tblParameterEducation, visitor As EntitiesIterator)
    End Sub
    ''' <summary>
    ''' Follows only the billing type, and only when it is set.
    ''' </summary>
    Public Shared Sub TraversetblParameterEvent(entity As tblParameterEvent, visitor As EntitiesIterator)
        If entity.tblBillingType IsNot Nothing Then
            visitor.Visit(entity.tblBillingType)
        End If
    End Sub
    ''' <summary>
    ''' The two ledger-code references mirror the two parameter-finance collections on
    ''' tblLedgerCode, so each side is reachable from the other.
    ''' </summary>
    Public Shared Sub TraversetblParameterFinance(entity As tblParameterFinance, visitor As EntitiesIterator)
        If entity.tblBank IsNot Nothing Then
            visitor.Visit(entity.tblBank)
        End If
        If entity.tblBillingType IsNot Nothing Then
            visitor.Visit(entity.tblBillingType)
        End If
        If entity.tblDepartment IsNot Nothing Then
            visitor.Visit(entity.tblDepartment)
        End If
        ' When the hires default and the direct-debit default hold the same ledger code object, it
        ' reaches the visitor twice, once per property.
        If entity.tblLedgerCodeByDefaultLedgerCodeForHires IsNot Nothing Then
            visitor.Visit(entity.tblLedgerCodeByDefaultLedgerCodeForHires)
        End If
        If entity.tblLedgerCodeByDDLedgerCodeID IsNot Nothing Then
            visitor.Visit(entity.tblLedgerCodeByDDLedgerCodeID)
        End If
    End Sub
    ''' <summary>
    ''' Follows only the provision type, and only when it is set.
    ''' </summary>
    Public Shared Sub TraversetblParameterPortal(entity As tblParameterPortal, visitor As EntitiesIterator)
        If entity.tblProvisionType IsNot Nothing Then
            visitor.Visit(entity.tblProvisionType)
        End If
    End Sub
    ''' <summary>
    ''' Visits the parent's contact first, then the pupils in each of the two pupil collections.
    ''' </summary>
    Public Shared Sub TraversetblParent(entity As tblParent, visitor As EntitiesIterator)
        If entity.tblContact IsNot Nothing Then
            visitor.Visit(entity.tblContact)
        End If
        ' A pupil that is in both collections is visited twice, because the two loops run
        ' independently with no check between them.
        If entity.tblPupilByParent1ContactID IsNot Nothing Then
            For Each item In entity.tblPupilByParent1ContactID
                visitor.Visit(item)
            Next
        End If
        If entity.tblPupilByParent2ContactID IsNot Nothing Then
            For Each item In entity.tblPupilByParent2ContactID
                visitor.Visit(item)
            Next
        End If
    End Sub
    ''' <summary>
    ''' Six collections, each visited in full. Teacher pay claims are also reached from
    ''' tblLedgerCode, so a walk covering both a pay scale and a ledger code can deliver one claim
    ''' twice.
    ''' </summary>
    Public Shared Sub TraversetblPayScale(entity As tblPayScale, visitor As EntitiesIterator)
        If entity.tblDiaryTeachers IsNot Nothing Then
            For Each item In entity.tblDiaryTeachers
                visitor.Visit(item)
            Next
        End If
        If entity.tblEventScheduleTeachers IsNot Nothing Then
            For Each item In entity.tblEventScheduleTeachers
                visitor.Visit(item)
            Next
        End If
        If entity.tblPayScalePoints IsNot Nothing Then
            For Each item In entity.tblPayScalePoints
                visitor.Visit(item)
            Next
        End If
        If entity.tblTeacherContractLineDetails IsNot Nothing Then
            For Each item In entity.tblTeacherContractLineDetails
                visitor.Visit(item)
            Next
        End If
        If entity.tblTeacherPayScales IsNot Nothing Then
            For Each item In entity.tblTeacherPayScales
                visitor.Visit(item)
            Next
        End If
        If entity.tblTeacherPayClaims IsNot Nothing Then
            For Each item In entity.tblTeacherPayClaims
                visitor.Visit(item)
            Next
        End If
    End Sub
    ''' <summary>
    ''' Follows the point back to its pay scale, whose traverser in turn visits its pay scale
    ''' points.
    ''' </summary>
    Public Shared Sub TraversetblPayScalePoint(entity As tblPayScalePoint, visitor As EntitiesIterator)
        If entity.tblPayScale IsNot Nothing Then
            visitor.Visit(entity.tblPayScale)
        End If
    End Sub
    ''' <summary>
    ''' Visits the payslip lines, the pupil applications, the resource applications, the bank and
    ''' then the group waiting lists. The single bank reference sits between collections, so its
    ''' place in the visit order is fixed by the order of these blocks.
    ''' </summary>
    Public Shared Sub TraversetblPayslip(entity As tblPayslip, visitor As EntitiesIterator)
        If entity.tblPayslipLines IsNot Nothing Then
            For Each item In entity.tblPayslipLines
                visitor.Visit(item)
            Next
        End If
        If entity.tblPupilApplications IsNot Nothing Then
            For Each item In entity.tblPupilApplications
                visitor.Visit(item)
            Next
        End If
        If entity.tblResourceApplications IsNot Nothing Then
            For Each item In entity.tblResourceApplications
                visitor.Visit(item)
            Next
        End If
        ' A payslip with no bank set skips only this visit; the collections before and after it
        ' are still walked.
        If entity.tblBank IsNot Nothing Then
            visitor.Visit(entity.tblBank)
        End If
        If entity.tblGroupWaitingLists IsNot Nothing Then
            For Each item In entity.tblGroupWaitingLists
                visitor.Visit(item)
            Next
        End If
    End Sub
End Class
End Namespace
