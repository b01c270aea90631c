' Hands the direct children of one entity to an EntitiesChildIterator, one child at a time. Each
' Shared Traverse method takes a parent entity and reads each of its child navigation collections
' in a fixed order. A collection that is Nothing is skipped. Every other element is passed to
' visitor.Visit once, so the visitor sees children grouped by collection, in the order the If
' blocks are written. Methods for types with no walked children have empty bodies. These methods
' never call one another and keep no state, so any descent past the first level of children, and
' anything gathered along the way, rests with the visitor.
Imports Tortenix.Manager.DataObject

Namespace Models
Partial Public Class EntitiesExtensions
    ''' <summary>
    ''' Children are visited in three batches: all activities, then all centres, then all schools. A
    ''' visitor that depends on meeting one kind before another relies on this block order, so
    ''' reordering the If blocks changes what it sees. The entity itself is dereferenced at once, so
    ''' passing Nothing throws a NullReferenceException.
    ''' </summary>
    Public Shared Sub TraversetblLiveProspectu(entity As tblLiveProspectu, visitor As EntitiesChildIterator)
        ' For Each over a Nothing collection throws in VB, so this guard is what lets an entity
        ' whose navigation property was never filled traverse quietly. An empty but non-Nothing
        ' collection simply runs zero iterations.
        If Not entity.tblLiveProspectusActivities Is Nothing Then
            For Each tblLiveProspectusActivity As tblLiveProspectusActivity In entity.tblLiveProspectusActivities
                ' If Visit adds to or removes from the collection being looped over, a standard
                ' .NET collection's enumerator throws InvalidOperationException on its next step.
                visitor.Visit(tblLiveProspectusActivity)
            Next
        End If
        If Not entity.tblCentres Is Nothing Then
            ' Inside the loop the name tblCentre refers to the loop variable, not the type. The
            ' Visit call is bound using that declared element type.
            For Each tblCentre As tblCentre In entity.tblCentres
                visitor.Visit(tblCentre)
            Next
        End If
        If Not entity.tblSchools Is Nothing Then
            For Each tblSchool As tblSchool In entity.tblSchools
                visitor.Visit(tblSchool)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Only the application lines are walked from an activity. The same tblOnlineApplicationLine
    ''' type is also reached from TraversetblOnlineApplication, so a visitor walking both parents
    ''' meets a shared line once from each.
    ''' </summary>
    Public Shared Sub TraversetblLiveProspectusActivity(entity As tblLiveProspectusActivity, visitor As EntitiesChildIterator)
        If Not entity.tblOnlineApplicationLines Is Nothing Then
            For Each tblOnlineApplicationLine As tblOnlineApplicationLine In entity.tblOnlineApplicationLines
                visitor.Visit(tblOnlineApplicationLine)
            Next
        End If
    End Sub

    ''' <summary>
    ''' This method and the next two have empty bodies, so no children are walked for these types.
    ''' Because entity is never read, even a Nothing entity returns without error here, unlike the
    ''' non-empty methods.
    ''' </summary>
    Public Shared Sub TraversetblLiveUser(entity As tblLiveUser, visitor As EntitiesChildIterator)
    End Sub

    Public Shared Sub TraversetblLoan(entity As tblLoan, visitor As EntitiesChildIterator)
    End Sub

    Public Shared Sub TraversetblLookup(entity As tblLookup, visitor As EntitiesChildIterator)
    End Sub

    ''' <summary>
    ''' Seven navigation collections feed two element types. The four section-image collections come
    ''' first, in slot order 1 to 4, followed by the three event-image collections. For example, two
    ''' sections in Image1, one in Image3 and three events in EventImage give six Visit calls in
    ''' that order.
    ''' </summary>
    Public Shared Sub TraversetblMedia(entity As tblMedia, visitor As EntitiesChildIterator)
        ' Duplicates are not filtered. A section that uses this same media in two image slots
        ' appears in both collections and is visited twice, once per slot.
        If Not entity.tblEventSectionByEventSectionImage1 Is Nothing Then
            For Each tblEventSection As tblEventSection In entity.tblEventSectionByEventSectionImage1
                visitor.Visit(tblEventSection)
            Next
        End If
        If Not entity.tblEventSectionByEventSectionImage2 Is Nothing Then
            For Each tblEventSection As tblEventSection In entity.tblEventSectionByEventSectionImage2
                visitor.Visit(tblEventSection)
            Next
        End If
        If Not entity.tblEventSectionByEventSectionImage3 Is Nothing Then
            For Each tblEventSection As tblEventSection In entity.tblEventSectionByEventSectionImage3
                visitor.Visit(tblEventSection)
            Next
        End If
        If Not entity.tblEventSectionByEventSectionImage4 Is Nothing Then
            For Each tblEventSection As tblEventSection In entity.tblEventSectionByEventSectionImage4
                visitor.Visit(tblEventSection)
            Next
        End If
        ' Events follow all sections. An event whose EventImage and Partner1Image both point at
        ' this media is visited once from each loop.
        If Not entity.tblEventByEventImage Is Nothing Then
            For Each tblEvent As tblEvent In entity.tblEventByEventImage
                visitor.Visit(tblEvent)
            Next
        End If
        If Not entity.tblEventByPartner1Image Is Nothing Then
            For Each tblEvent As tblEvent In entity.tblEventByPartner1Image
                visitor.Visit(tblEvent)
            Next
        End If
        If Not entity.tblEventByPartner2Image Is Nothing Then
            For Each tblEvent As tblEvent In entity.tblEventByPartner2Image
                visitor.Visit(tblEvent)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Only the media items themselves go to the visitor. Their section and event children are not
    ''' reached from here.
    ''' </summary>
    Public Shared Sub TraversetblMediaType(entity As tblMediaType, visitor As EntitiesChildIterator)
        If Not entity.tblMedias Is Nothing Then
            For Each tblMedia As tblMedia In entity.tblMedias
                visitor.Visit(tblMedia)
            Next
        End If
    End Sub

    ''' <summary>
    ''' This method and the next have empty bodies, so they have no effect for any argument.
    ''' </summary>
    Public Shared Sub TraversetblNTC(entity As tblNTC, visitor As EntitiesChildIterator)
    End Sub

    Public Shared Sub TraversetblNTD(entity As tblNTD, visitor As EntitiesChildIterator)
    End Sub

    ''' <summary>
    ''' Visits each inspection held under this grade. A grade with no inspections loaded, whether
    ''' Nothing or empty, produces no calls.
    ''' </summary>
    Public Shared Sub TraversetblOfstedGrade(entity As tblOfstedGrade, visitor As EntitiesChildIterator)
        If Not entity.tblOfstedInspections Is Nothing Then
            For Each tblOfstedInspection As tblOfstedInspection In entity.tblOfstedInspections
                visitor.Visit(tblOfstedInspection)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Inspections are visited from TraversetblOfstedGrade but have no walked children of their
    ''' own.
    ''' </summary>
    Public Shared Sub TraversetblOfstedInspection(entity As tblOfstedInspection, visitor As EntitiesChildIterator)
    End Sub

    ''' <summary>
    ''' The line collection walked here holds the same element type as the one walked from a live
    ''' prospectus activity.
    ''' </summary>
    Public Shared Sub TraversetblOnlineApplication(entity As tblOnlineApplication, visitor As EntitiesChildIterator)
        If Not entity.tblOnlineApplicationLines Is Nothing Then
            For Each tblOnlineApplicationLine As tblOnlineApplicationLine In entity.tblOnlineApplicationLines
                visitor.Visit(tblOnlineApplicationLine)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Add-ons are reached from an application line but walk nothing further.
    ''' </summary>
    Public Shared Sub TraversetblOnlineApplicationAddOn(entity As tblOnlineApplicationAddOn, visitor As EntitiesChildIterator)
    End Sub

    ''' <summary>
    ''' Four collections in fixed order: event delegates, group waiting lists, add-ons, then pupil
    ''' waiting lists. With one of each, Visit is called four times in exactly that sequence.
    ''' </summary>
    Public Shared Sub TraversetblOnlineApplicationLine(entity As tblOnlineApplicationLine, visitor As EntitiesChildIterator)
        If Not entity.tblEventDelegates Is Nothing Then
            For Each tblEventDelegate As tblEventDelegate In entity.tblEventDelegates
                visitor.Visit(tblEventDelegate)
            Next
        End If
        ' Group waiting lists are also walked from tblPayslip and tblPupil, so one waiting-list
        ' row can reach a visitor through up to three different parents.
        If Not entity.tblGroupWaitingLists Is Nothing Then
            For Each tblGroupWaitingList As tblGroupWaitingList In entity.tblGroupWaitingLists
                visitor.Visit(tblGroupWaitingList)
            Next
        End If
        If Not entity.tblOnlineApplicationAddOns Is Nothing Then
            For Each tblOnlineApplicationAddOn As tblOnlineApplicationAddOn In entity.tblOnlineApplicationAddOns
                visitor.Visit(tblOnlineApplicationAddOn)
            Next
        End If
        If Not entity.tblPupilWaitingLists Is Nothing Then
            For Each tblPupilWaitingList As tblPupilWaitingList In entity.tblPupilWaitingLists
                visitor.Visit(tblPupilWaitingList)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Consent rows have no walked children, and the entity is never read.
    ''' </summary>
    Public Shared Sub TraversetblOnlineApplicationLineConsent(entity As tblOnlineApplicationLineConsent, visitor As EntitiesChildIterator)
    End Sub

    ''' <summary>
    ''' Covers one level of the chain: tuition to tuition lines. Reaching the pupil tuitions beneath
    ''' each line requires TraversetblOnlineTuitionLine to be called for that line.
    ''' </summary>
    Public Shared Sub TraversetblOnlineTuition(entity As tblOnlineTuition, visitor As EntitiesChildIterator)
        If Not entity.tblOnlineTuitionLines Is Nothing Then
            For Each tblOnlineTuitionLine As tblOnlineTuitionLine In entity.tblOnlineTuitionLines
                visitor.Visit(tblOnlineTuitionLine)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Pupil tuitions are the second level of the online tuition chain. They are also walked
    ''' directly from tblPupil.
    ''' </summary>
    Public Shared Sub TraversetblOnlineTuitionLine(entity As tblOnlineTuitionLine, visitor As EntitiesChildIterator)
        If Not entity.tblPupilTuitions Is Nothing Then
            For Each tblPupilTuition As tblPupilTuition In entity.tblPupilTuitions
                visitor.Visit(tblPupilTuition)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Opportunity lines are visited before quotes. With three lines and one quote, the visitor
    ''' receives four calls, the quote last.
    ''' </summary>
    Public Shared Sub TraversetblOpportunity(entity As tblOpportunity, visitor As EntitiesChildIterator)
        If Not entity.tblOpportunityLines Is Nothing Then
            For Each tblOpportunityLine As tblOpportunityLine In entity.tblOpportunityLines
                visitor.Visit(tblOpportunityLine)
            Next
        End If
        If Not entity.tblQuotes Is Nothing Then
            For Each tblQuote As tblQuote In entity.tblQuotes
                visitor.Visit(tblQuote)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Opportunity lines are leaves here, even though they are reached from both tblOpportunity and
    ''' tblProduct.
    ''' </summary>
    Public Shared Sub TraversetblOpportunityLine(entity As tblOpportunityLine, visitor As EntitiesChildIterator)
    End Sub

    ''' <summary>
    ''' This method and the four after it, all named tblParameter, have empty bodies.
    ''' tblParameterPortal is still handed to the visitor from TraversetblProvisionType.
    ''' </summary>
    Public Shared Sub TraversetblParameterAccounting(entity As tblParameterAccounting, visitor As EntitiesChildIterator)
    End Sub

    Public Shared Sub TraversetblParameterEducation(entity As tblParameterEducation, visitor As EntitiesChildIterator)
    End Sub

    Public Shared Sub TraversetblParameterEvent(entity As tblParameterEvent, visitor As EntitiesChildIterator)
    End Sub

    Public Shared Sub TraversetblParameterFinance(entity As tblParameterFinance, visitor As EntitiesChildIterator)
    End Sub

    Public Shared Sub TraversetblParameterPortal(entity As tblParameterPortal, visitor As EntitiesChildIterator)
    End Sub

    ''' <summary>
    ''' Pupils are collected through two foreign keys, first by Parent1ContactID, then by
    ''' Parent2ContactID. A pupil listing the same parent in both slots sits in both collections and
    ''' is visited twice. A pupil with different parents is visited once here per parent traversed.
    ''' </summary>
    Public Shared Sub TraversetblParent(entity As tblParent, visitor As EntitiesChildIterator)
        If Not entity.tblPupilByParent1ContactID Is Nothing Then
            For Each tblPupil As tblPupil In entity.tblPupilByParent1ContactID
                visitor.Visit(tblPupil)
            Next
        End If
        If Not entity.tblPupilByParent2ContactID Is Nothing Then
            For Each tblPupil As tblPupil In entity.tblPupilByParent2ContactID
                visitor.Visit(tblPupil)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Six collections are walked in the order written: diary teachers, schedule teachers, scale
    ''' points, contract line details, teacher pay scales, then pay claims. This order differs from
    ''' alphabetical at the last two, which a visitor expecting sorted batches should not assume.
    ''' </summary>
    Public Shared Sub TraversetblPayScale(entity As tblPayScale, visitor As EntitiesChildIterator)
        If Not entity.tblDiaryTeachers Is Nothing Then
            For Each tblDiaryTeacher As tblDiaryTeacher In entity.tblDiaryTeachers
                visitor.Visit(tblDiaryTeacher)
            Next
        End If
        If Not entity.tblEventScheduleTeachers Is Nothing Then
            For Each tblEventScheduleTeacher As tblEventScheduleTeacher In entity.tblEventScheduleTeachers
                visitor.Visit(tblEventScheduleTeacher)
            Next
        End If
        If Not entity.tblPayScalePoints Is Nothing Then
            For Each tblPayScalePoint As tblPayScalePoint In entity.tblPayScalePoints
                visitor.Visit(tblPayScalePoint)
            Next
        End If
        If Not entity.tblTeacherContractLineDetails Is Nothing Then
            For Each tblTeacherContractLineDetail As tblTeacherContractLineDetail In entity.tblTeacherContractLineDetails
                visitor.Visit(tblTeacherContractLineDetail)
            Next
        End If
        If Not entity.tblTeacherPayScales Is Nothing Then
            For Each tblTeacherPayScale As tblTeacherPayScale In entity.tblTeacherPayScales
                visitor.Visit(tblTeacherPayScale)
            Next
        End If
        If Not entity.tblTeacherPayClaims Is Nothing Then
            For Each tblTeacherPayClaim As tblTeacherPayClaim In entity.tblTeacherPayClaims
                visitor.Visit(tblTeacherPayClaim)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Scale points are reached from tblPayScale and have no walked children.
    ''' </summary>
    Public Shared Sub TraversetblPayScalePoint(entity As tblPayScalePoint, visitor As EntitiesChildIterator)
    End Sub

    ''' <summary>
    ''' Lines come first, then pupil applications, resource applications, and lastly group waiting
    ''' lists. Only the lines have their own walker with children, namely TraversetblPayslipLine.
    ''' </summary>
    Public Shared Sub TraversetblPayslip(entity As tblPayslip, visitor As EntitiesChildIterator)
        If Not entity.tblPayslipLines Is Nothing Then
            For Each tblPayslipLine As tblPayslipLine In entity.tblPayslipLines
                visitor.Visit(tblPayslipLine)
            Next
        End If
        If Not entity.tblPupilApplications Is Nothing Then
            For Each tblPupilApplication As tblPupilApplication In entity.tblPupilApplications
                visitor.Visit(tblPupilApplication)
            Next
        End If
        If Not entity.tblResourceApplications Is Nothing Then
            For Each tblResourceApplication As tblResourceApplication In entity.tblResourceApplications
                visitor.Visit(tblResourceApplication)
            Next
        End If
        If Not entity.tblGroupWaitingLists Is Nothing Then
            For Each tblGroupWaitingList As tblGroupWaitingList In entity.tblGroupWaitingLists
                visitor.Visit(tblGroupWaitingList)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Sub-lines are visited before tuition credits. Tuition credits can also arrive from tblPupil,
    ''' so the same credit can be visited once from each parent.
    ''' </summary>
    Public Shared Sub TraversetblPayslipLine(entity As tblPayslipLine, visitor As EntitiesChildIterator)
        If Not entity.tblPayslipSubLines Is Nothing Then
            For Each tblPayslipSubLine As tblPayslipSubLine In entity.tblPayslipSubLines
                visitor.Visit(tblPayslipSubLine)
            Next
        End If
        If Not entity.tblPupilTuitionCredits Is Nothing Then
            For Each tblPupilTuitionCredit As tblPupilTuitionCredit In entity.tblPupilTuitionCredits
                visitor.Visit(tblPupilTuitionCredit)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Sub-lines are the bottom of the payslip chain. Payslip leads to lines, and lines lead to
    ''' sub-lines, each level requiring its own Traverse call.
    ''' </summary>
    Public Shared Sub TraversetblPayslipSubLine(entity As tblPayslipSubLine, visitor As EntitiesChildIterator)
    End Sub

    ''' <summary>
    ''' Walks the two line types that reference a product: opportunity lines first, then quote
    ''' lines.
    ''' </summary>
    Public Shared Sub TraversetblProduct(entity As tblProduct, visitor As EntitiesChildIterator)
        If Not entity.tblOpportunityLines Is Nothing Then
            For Each tblOpportunityLine As tblOpportunityLine In entity.tblOpportunityLines
                visitor.Visit(tblOpportunityLine)
            Next
        End If
        If Not entity.tblQuoteLines Is Nothing Then
            For Each tblQuoteLine As tblQuoteLine In entity.tblQuoteLines
                visitor.Visit(tblQuoteLine)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Only the products of the group are visited. Their opportunity and quote lines need
    ''' TraversetblProduct per product.
    ''' </summary>
    Public Shared Sub TraversetblProductGroup(entity As tblProductGroup, visitor As EntitiesChildIterator)
        If Not entity.tblProducts Is Nothing Then
            For Each tblProduct As tblProduct In entity.tblProducts
                visitor.Visit(tblProduct)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Visits the tuition lines of one prospectus, the same element type also walked from
    ''' tblOnlineTuition and tblPupil.
    ''' </summary>
    Public Shared Sub TraversetblProspectu(entity As tblProspectu, visitor As EntitiesChildIterator)
        If Not entity.tblOnlineTuitionLines Is Nothing Then
            For Each tblOnlineTuitionLine As tblOnlineTuitionLine In entity.tblOnlineTuitionLines
                visitor.Visit(tblOnlineTuitionLine)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Pupil provisions are visited before schedules. Report levels under each pupil provision are
    ''' reached only through TraversetblPupilProvision.
    ''' </summary>
    Public Shared Sub TraversetblProvision(entity As tblProvision, visitor As EntitiesChildIterator)
        If Not entity.tblPupilProvisions Is Nothing Then
            For Each tblPupilProvision As tblPupilProvision In entity.tblPupilProvisions
                visitor.Visit(tblPupilProvision)
            Next
        End If
        If Not entity.tblSchedules Is Nothing Then
            For Each tblSchedule As tblSchedule In entity.tblSchedules
                visitor.Visit(tblSchedule)
            Next
        End If
    End Sub

    ''' <summary>
    ''' A period visits its provisions, and a provision visits its pupil provisions and schedules.
    ''' Each hop is a separate Traverse call.
    ''' </summary>
    Public Shared Sub TraversetblProvisionPeriod(entity As tblProvisionPeriod, visitor As EntitiesChildIterator)
        If Not entity.tblProvisions Is Nothing Then
            For Each tblProvision As tblProvision In entity.tblProvisions
                visitor.Visit(tblProvision)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Seven collections are walked in the order written, with tblParameterPortals last.
    ''' Prospectuses and provision periods visited here can lead further, via TraversetblProspectu
    ''' and TraversetblProvisionPeriod, but only if the visitor calls them. Schools are also walked
    ''' from tblLiveProspectu.
    ''' </summary>
    Public Shared Sub TraversetblProvisionType(entity As tblProvisionType, visitor As EntitiesChildIterator)
        If Not entity.tblActivityPlans Is Nothing Then
            For Each tblActivityPlan As tblActivityPlan In entity.tblActivityPlans
                visitor.Visit(tblActivityPlan)
            Next
        End If
        If Not entity.tblBillingTypes Is Nothing Then
            For Each tblBillingType As tblBillingType In entity.tblBillingTypes
                visitor.Visit(tblBillingType)
            Next
        End If
        If Not entity.tblCalendarExcludeDates Is Nothing Then
            For Each tblCalendarExcludeDate As tblCalendarExcludeDate In entity.tblCalendarExcludeDates
                visitor.Visit(tblCalendarExcludeDate)
            Next
        End If
        If Not entity.tblProspectus Is Nothing Then
            For Each tblProspectu As tblProspectu In entity.tblProspectus
                visitor.Visit(tblProspectu)
            Next
        End If
        If Not entity.tblProvisionPeriods Is Nothing Then
            For Each tblProvisionPeriod As tblProvisionPeriod In entity.tblProvisionPeriods
                visitor.Visit(tblProvisionPeriod)
            Next
        End If
        If Not entity.tblSchools Is Nothing Then
            For Each tblSchool As tblSchool In entity.tblSchools
                visitor.Visit(tblSchool)
            Next
        End If
        If Not entity.tblParameterPortals Is Nothing Then
            For Each tblParameterPortal As tblParameterPortal In entity.tblParameterPortals
                visitor.Visit(tblParameterPortal)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Publish errors have no walked children.
    ''' </summary>
    Public Shared Sub TraversetblPublishError(entity As tblPublishError, visitor As EntitiesChildIterator)
    End Sub

    ''' <summary>
    ''' Seventeen collections are walked, each fully before the next begins, ending with
    ''' tblDLInvoiceLines after the subscription collections. A pupil with two exams and one group
    ''' member produces Visit calls for every activity-rate result and event delegate first, then
    ''' the two exams, then the member.
    ''' </summary>
    Public Shared Sub TraversetblPupil(entity As tblPupil, visitor As EntitiesChildIterator)
        If Not entity.tblActivityRateRuleResults Is Nothing Then
            For Each tblActivityRateRuleResult As tblActivityRateRuleResult In entity.tblActivityRateRuleResults
                visitor.Visit(tblActivityRateRuleResult)
            Next
        End If
        ' Event delegates are also walked from tblOnlineApplicationLine, so a delegate row tied to
        ' both a pupil and an application line can be visited from each.
        If Not entity.tblEventDelegates Is Nothing Then
            For Each tblEventDelegate As tblEventDelegate In entity.tblEventDelegates
                visitor.Visit(tblEventDelegate)
            Next
        End If
        If Not entity.tblExams Is Nothing Then
            For Each tblExam As tblExam In entity.tblExams
                visitor.Visit(tblExam)
            Next
        End If
        If Not entity.tblGroupMembers Is Nothing Then
            For Each tblGroupMember As tblGroupMember In entity.tblGroupMembers
                visitor.Visit(tblGroupMember)
            Next
        End If
        If Not entity.tblGroupWaitingLists Is Nothing Then
            For Each tblGroupWaitingList As tblGroupWaitingList In entity.tblGroupWaitingLists
                visitor.Visit(tblGroupWaitingList)
            Next
        End If
        If Not entity.tblOnlineTuitionLines Is Nothing Then
            For Each tblOnlineTuitionLine As tblOnlineTuitionLine In entity.tblOnlineTuitionLines
                visitor.Visit(tblOnlineTuitionLine)
            Next
        End If
        If Not entity.tblPupilApplications Is Nothing Then
            For Each tblPupilApplication As tblPupilApplication In entity.tblPupilApplications
                visitor.Visit(tblPupilApplication)
            Next
        End If
        If Not entity.tblPupilPaths Is Nothing Then
            For Each tblPupilPath As tblPupilPath In entity.tblPupilPaths
                visitor.Visit(tblPupilPath)
            Next
        End If
        If Not entity.tblPupilSchools Is Nothing Then
            For Each tblPupilSchool As tblPupilSchool In entity.tblPupilSchools
                visitor.Visit(tblPupilSchool)
            Next
        End If
        If Not entity.tblPupilTuitions Is Nothing Then
            For Each tblPupilTuition As tblPupilTuition In entity.tblPupilTuitions
                visitor.Visit(tblPupilTuition)
            Next
        End If
        If Not entity.tblPupilTuitionCredits Is Nothing Then
            For Each tblPupilTuitionCredit As tblPupilTuitionCredit In entity.tblPupilTuitionCredits
                visitor.Visit(tblPupilTuitionCredit)
            Next
        End If
        If Not entity.tblPupilWaitingLists Is Nothing Then
            For Each tblPupilWaitingList As tblPupilWaitingList In entity.tblPupilWaitingLists
                visitor.Visit(tblPupilWaitingList)
            Next
        End If
        If Not entity.tblResourceApplications Is Nothing Then
            For Each tblResourceApplication As tblResourceApplication In entity.tblResourceApplications
                visitor.Visit(tblResourceApplication)
            Next
        End If
        If Not entity.tblResourceHireLoans Is Nothing Then
            For Each tblResourceHireLoan As tblResourceHireLoan In entity.tblResourceHireLoans
                visitor.Visit(tblResourceHireLoan)
            Next
        End If
        If Not entity.tblSubscriptionApplications Is Nothing Then
            For Each tblSubscriptionApplication As tblSubscriptionApplication In entity.tblSubscriptionApplications
                visitor.Visit(tblSubscriptionApplication)
            Next
        End If
        If Not entity.tblSubscriptionMembers Is Nothing Then
            For Each tblSubscriptionMember As tblSubscriptionMember In entity.tblSubscriptionMembers
                visitor.Visit(tblSubscriptionMember)
            Next
        End If
        ' This last block breaks the otherwise alphabetical run. New collections should be placed
        ' deliberately, since their position decides when the visitor meets them.
        If Not entity.tblDLInvoiceLines Is Nothing Then
            For Each tblDLInvoiceLine As tblDLInvoiceLine In entity.tblDLInvoiceLines
                visitor.Visit(tblDLInvoiceLine)
            Next
        End If
    End Sub

    ''' <summary>
    ''' This method and the next three have empty bodies. Pupil applications still reach the visitor
    ''' from tblPupil and tblPayslip.
    ''' </summary>
    Public Shared Sub TraversetblPupilApplication(entity As tblPupilApplication, visitor As EntitiesChildIterator)
    End Sub

    Public Shared Sub TraversetblPupilAttendance(entity As tblPupilAttendance, visitor As EntitiesChildIterator)
    End Sub

    Public Shared Sub TraversetblPupilBillingPeriod(entity As tblPupilBillingPeriod, visitor As EntitiesChildIterator)
    End Sub

    Public Shared Sub TraversetblPupilCourseTuition(entity As tblPupilCourseTuition, visitor As EntitiesChildIterator)
    End Sub

    ''' <summary>
    ''' Diary pupils are the only children walked for a pupil path.
    ''' </summary>
    Public Shared Sub TraversetblPupilPath(entity As tblPupilPath, visitor As EntitiesChildIterator)
        If Not entity.tblDiaryPupils Is Nothing Then
            For Each tblDiaryPupil As tblDiaryPupil In entity.tblDiaryPupils
                visitor.Visit(tblDiaryPupil)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Report levels are reached only through this method, one level below provision.
    ''' </summary>
    Public Shared Sub TraversetblPupilProvision(entity As tblPupilProvision, visitor As EntitiesChildIterator)
        If Not entity.tblReportPupilProvisionLevels Is Nothing Then
            For Each tblReportPupilProvisionLevel As tblReportPupilProvisionLevel In entity.tblReportPupilProvisionLevels
                visitor.Visit(tblReportPupilProvisionLevel)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Pupil schools are visited from tblPupil but walk nothing beneath them, and the entity
    ''' argument is never read.
    ''' </summary>
    Public Shared Sub TraversetblPupilSchool(entity As tblPupilSchool, visitor As EntitiesChildIterator)
    End Sub

End Class
End Namespace
