' Walks one level of an entity graph. Each shared Traverse method takes one entity and hands each
' directly related entity, one at a time, to the supplied EntitiesIterator through its Visit
' method. A single related entity is passed only when its property is not Nothing. Each collection
' that is not Nothing is enumerated, and every element is passed in enumeration order. No method
' recurses or records what it has passed, so how deep the walk goes and whether entities are
' revisited depend on the visitor. The methods share no state and need no particular call order.
Namespace Models

    Partial Public Class EntitiesExtensions

        ''' <summary>
        ''' Does nothing and never reads entity or visitor, so a sysdiagram adds no related entities
        ''' to a walk, and passing Nothing for either argument raises no error.
        ''' </summary>
        Public Shared Sub Traversesysdiagram(ByVal entity As sysdiagram, ByVal visitor As EntitiesIterator)
        End Sub

        ''' <summary>
        ''' Passes every record in seven collections in a fixed order: cash paid, cash received,
        ''' cheques, CL credit lines, CL invoice lines, credit transfers, then debit transfers. For
        ''' example, an account type with two cheques and one debit transfer, and every other
        ''' collection empty or Nothing, produces three Visit calls, with the two cheques first.
        ''' entity itself is read without a check, so a Nothing entity throws NullReferenceException
        ''' at the first If.
        ''' </summary>
        Public Shared Sub TraversetblAccountType(ByVal entity As tblAccountType, ByVal visitor As EntitiesIterator)
            ' A Nothing collection is skipped rather than treated as an error. An empty one yields
            ' no Visit calls, so the visitor cannot tell the two cases apart.
            If entity.tblCashPaids IsNot Nothing Then
                For Each childOftblCashPaid As tblCashPaid In entity.tblCashPaids
                    visitor.Visit(childOftblCashPaid)
                Next
            End If
            If entity.tblCashReceiveds IsNot Nothing Then
                For Each childOftblCashReceived As tblCashReceived In entity.tblCashReceiveds
                    visitor.Visit(childOftblCashReceived)
                Next
            End If
            ' The cheques are passed only after every cash paid and cash received record, because
            ' the blocks run strictly in source order.
            If entity.tblCheques IsNot Nothing Then
                For Each childOftblCheque As tblCheque In entity.tblCheques
                    visitor.Visit(childOftblCheque)
                Next
            End If
            If entity.tblCLCreditLines IsNot Nothing Then
                For Each childOftblCLCreditLine As tblCLCreditLine In entity.tblCLCreditLines
                    visitor.Visit(childOftblCLCreditLine)
                Next
            End If
            If entity.tblCLInvoiceLines IsNot Nothing Then
                For Each childOftblCLInvoiceLine As tblCLInvoiceLine In entity.tblCLInvoiceLines
                    visitor.Visit(childOftblCLInvoiceLine)
                Next
            End If
            If entity.tblCreditTransfers IsNot Nothing Then
                For Each childOftblCreditTransfer As tblCreditTransfer In entity.tblCreditTransfers
                    visitor.Visit(childOftblCreditTransfer)
                Next
            End If
            If entity.tblDebitTransfers IsNot Nothing Then
                For Each childOftblDebitTransfer As tblDebitTransfer In entity.tblDebitTransfers
                    visitor.Visit(childOftblDebitTransfer)
                Next
            End If
        End Sub

        ''' <summary>
        ''' Mixes single references and collections. Group, ledger code and report discipline come
        ''' first, then seven collections, then the subject, then online application lines. A
        ''' visitor cannot assume it sees all single related entities before collection members. For
        ''' an activity with a group, no ledger code, a report discipline and two plans, the first
        ''' four calls are Visit(group), Visit(discipline), Visit(plan1) and Visit(plan2).
        ''' </summary>
        Public Shared Sub TraversetblActivity(ByVal entity As tblActivity, ByVal visitor As EntitiesIterator)
            ' TraversetblActivityGroup passes each activity in its tblActivities in turn. A
            ' visitor that calls back into these methods for every entity it receives would
            ' therefore alternate between an activity and its group without end, unless it
            ' remembers what it has already handled.
            If entity.tblActivityGroup IsNot Nothing Then
                visitor.Visit(entity.tblActivityGroup)
            End If
            If entity.tblLedgerCode IsNot Nothing Then
                visitor.Visit(entity.tblLedgerCode)
            End If
            If entity.tblReportDiscipline IsNot Nothing Then
                visitor.Visit(entity.tblReportDiscipline)
            End If
            ' From here on, every element of each non-Nothing collection is passed, so the number
            ' of calls grows with the collection sizes, not with the number of properties.
            If entity.tblActivityPlans IsNot Nothing Then
                For Each childOftblActivityPlan As tblActivityPlan In entity.tblActivityPlans
                    visitor.Visit(childOftblActivityPlan)
                Next
            End If
            If entity.tblDiaryEventActivities IsNot Nothing Then
                For Each childOftblDiaryEventActivity As tblDiaryEventActivity In entity.tblDiaryEventActivities
                    visitor.Visit(childOftblDiaryEventActivity)
                Next
            End If
            If entity.tblLiveProspectusActivities IsNot Nothing Then
                For Each childOftblLiveProspectusActivity As tblLiveProspectusActivity In entity.tblLiveProspectusActivities
                    visitor.Visit(childOftblLiveProspectusActivity)
                Next
            End If
            If entity.tblOnlineTuitionLines IsNot Nothing Then
                For Each childOftblOnlineTuitionLine As tblOnlineTuitionLine In entity.tblOnlineTuitionLines
                    visitor.Visit(childOftblOnlineTuitionLine)
                Next
            End If
            If entity.tblProspectus IsNot Nothing Then
                For Each childOftblProspectu As tblProspectu In entity.tblProspectus
                    visitor.Visit(childOftblProspectu)
                Next
            End If
            If entity.tblTeacherActivities IsNot Nothing Then
                For Each childOftblTeacherActivity As tblTeacherActivity In entity.tblTeacherActivities
                    visitor.Visit(childOftblTeacherActivity)
                Next
            End If
            If entity.tblTeacherContractYearAllowances IsNot Nothing Then
                For Each childOftblTeacherContractYearAllowance As tblTeacherContractYearAllowance In entity.tblTeacherContractYearAllowances
                    visitor.Visit(childOftblTeacherContractYearAllowance)
                Next
            End If
            If entity.tblPupilWaitingLists IsNot Nothing Then
                For Each childOftblPupilWaitingList As tblPupilWaitingList In entity.tblPupilWaitingLists
                    visitor.Visit(childOftblPupilWaitingList)
                Next
            End If
            ' Placed after six collections, so the subject is passed late even though it is a
            ' single related entity. Moving this block would change the order the visitor sees.
            If entity.tblSubject IsNot Nothing Then
                visitor.Visit(entity.tblSubject)
            End If
            If entity.tblOnlineApplicationLines IsNot Nothing Then
                For Each childOftblOnlineApplicationLine As tblOnlineApplicationLine In entity.tblOnlineApplicationLines
                    visitor.Visit(childOftblOnlineApplicationLine)
                Next
            End If
        End Sub

        ''' <summary>
        ''' Passes only the classification's activity groups. TraversetblActivityGroup passes the
        ''' classification back, so the two methods refer to each other.
        ''' </summary>
        Public Shared Sub TraversetblActivityClassification(ByVal entity As tblActivityClassification, ByVal visitor As EntitiesIterator)
            If entity.tblActivityGroups IsNot Nothing Then
                For Each childOftblActivityGroup As tblActivityGroup In entity.tblActivityGroups
                    visitor.Visit(childOftblActivityGroup)
                Next
            End If
        End Sub

        ''' <summary>
        ''' Passes the activities first, then the classification, type and VAT code, then the alloc
        ''' hours. The classification and type point back to this group through their own
        ''' tblActivityGroups collections, and each activity through its tblActivityGroup.
        ''' </summary>
        Public Shared Sub TraversetblActivityGroup(ByVal entity As tblActivityGroup, ByVal visitor As EntitiesIterator)
            If entity.tblActivities IsNot Nothing Then
                For Each childOftblActivity As tblActivity In entity.tblActivities
                    visitor.Visit(childOftblActivity)
                Next
            End If
            If entity.tblActivityClassification IsNot Nothing Then
                visitor.Visit(entity.tblActivityClassification)
            End If
            If entity.tblActivityType IsNot Nothing Then
                visitor.Visit(entity.tblActivityType)
            End If
            If entity.tblVATCode IsNot Nothing Then
                visitor.Visit(entity.tblVATCode)
            End If
            If entity.tblAllocHours IsNot Nothing Then
                For Each childOftblAllocHour As tblAllocHour In entity.tblAllocHours
                    visitor.Visit(childOftblAllocHour)
                Next
            End If
        End Sub

        ''' <summary>
        ''' Passes four single references and four collections, then up to four rate references, the
        ''' group and two contacts. The four rate properties are checked separately, as are the two
        ''' contact properties. If one rate object is held in more than one of them, it is passed
        ''' once per property. For example, with the same rate as rate 1 and rate 3, Visit receives
        ''' that rate twice.
        ''' </summary>
        Public Shared Sub TraversetblActivityPlan(ByVal entity As tblActivityPlan, ByVal visitor As EntitiesIterator)
            If entity.tblActivity IsNot Nothing Then
                visitor.Visit(entity.tblActivity)
            End If
            If entity.tblBillingType IsNot Nothing Then
                visitor.Visit(entity.tblBillingType)
            End If
            If entity.tblCourseModule IsNot Nothing Then
                visitor.Visit(entity.tblCourseModule)
            End If
            If entity.tblProvisionType IsNot Nothing Then
                visitor.Visit(entity.tblProvisionType)
            End If
            ' TraversetblActivity and TraversetblActivityRate also walk their own
            ' tblOnlineTuitionLines. The same line can therefore reach a visitor from several
            ' parents during one walk.
            If entity.tblOnlineTuitionLines IsNot Nothing Then
                For Each childOftblOnlineTuitionLine As tblOnlineTuitionLine In entity.tblOnlineTuitionLines
                    visitor.Visit(childOftblOnlineTuitionLine)
                Next
            End If
            If entity.tblProvisions IsNot Nothing Then
                For Each childOftblProvision As tblProvision In entity.tblProvisions
                    visitor.Visit(childOftblProvision)
                Next
            End If
            If entity.tblPupilApplications IsNot Nothing Then
                For Each childOftblPupilApplication As tblPupilApplication In entity.tblPupilApplications
                    visitor.Visit(childOftblPupilApplication)
                Next
            End If
            If entity.tblPupilTuitionDetails IsNot Nothing Then
                For Each childOftblPupilTuitionDetail As tblPupilTuitionDetail In entity.tblPupilTuitionDetails
                    visitor.Visit(childOftblPupilTuitionDetail)
                Next
            End If
            ' Each numbered rate is tested on its own. A plan with only rate 1 and rate 2 set
            ' gives two rate visits here, and the Nothing rates 3 and 4 are skipped without error.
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
            If entity.tblGroup IsNot Nothing Then
                visitor.Visit(entity.tblGroup)
            End If
            ' Customer and venue contacts are tested independently. When both properties hold the
            ' same contact, that contact is passed twice in a row.
            If entity.tblContactByCustomerContactID IsNot Nothing Then
                visitor.Visit(entity.tblContactByCustomerContactID)
            End If
            If entity.tblContactByVenueContactID IsNot Nothing Then
                visitor.Visit(entity.tblContactByVenueContactID)
            End If
        End Sub

        ''' <summary>
        ''' The largest walk in the class. It first passes plans, diary event activities, live
        ''' prospectus activities and prospectus records once for each of the four numbered rate
        ''' relations, then the many remaining collections. The numbered collections are enumerated
        ''' independently. A plan found under both rate 1 and rate 2 is therefore passed twice,
        ''' because this method does not merge or deduplicate them.
        ''' </summary>
        Public Shared Sub TraversetblActivityRate(ByVal entity As tblActivityRate, ByVal visitor As EntitiesIterator)
            If entity.tblActivityPlanByActivityRate1 IsNot Nothing Then
                ' The loop variable name is reused in the next three loops. Each For Each declares
                ' its own variable, so the four loops share nothing.
                For Each childOftblActivityPlan As tblActivityPlan In entity.tblActivityPlanByActivityRate1
                    visitor.Visit(childOftblActivityPlan)
                Next
            End If
            If entity.tblActivityPlanByActivityRate2 IsNot Nothing Then
                For Each childOftblActivityPlan As tblActivityPlan In entity.tblActivityPlanByActivityRate2
                    visitor.Visit(childOftblActivityPlan)
                Next
            End If
            If entity.tblActivityPlanByActivityRate3 IsNot Nothing Then
                For Each childOftblActivityPlan As tblActivityPlan In entity.tblActivityPlanByActivityRate3
                    visitor.Visit(childOftblActivityPlan)
                Next
            End If
            If entity.tblActivityPlanByActivityRate4 IsNot Nothing Then
                For Each childOftblActivityPlan As tblActivityPlan In entity.tblActivityPlanByActivityRate4
                    visitor.Visit(childOftblActivityPlan)
                Next
            End If
            ' The only single related entity on a rate, placed between the plan collections and
            ' the rest. The ledger code is therefore passed after every plan from all four rate
            ' relations and before any charge.
            If entity.tblLedgerCode IsNot Nothing Then
                visitor.Visit(entity.tblLedgerCode)
            End If
            ' TraversetblActivityRateCharge passes the rate back, so a charge and its rate refer
            ' to each other across the two methods.
            If entity.tblActivityRateCharges IsNot Nothing Then
                For Each childOftblActivityRateCharge As tblActivityRateCharge In entity.tblActivityRateCharges
                    visitor.Visit(childOftblActivityRateCharge)
                Next
            End If
            If entity.tblActivityRateRuleResults IsNot Nothing Then
                For Each childOftblActivityRateRuleResult As tblActivityRateRuleResult In entity.tblActivityRateRuleResults
                    visitor.Visit(childOftblActivityRateRuleResult)
                Next
            End If
            If entity.tblCoachRoutes IsNot Nothing Then
                For Each childOftblCoachRoute As tblCoachRoute In entity.tblCoachRoutes
                    visitor.Visit(childOftblCoachRoute)
                Next
            End If
            If entity.tblCourseModules IsNot Nothing Then
                For Each childOftblCourseModule As tblCourseModule In entity.tblCourseModules
                    visitor.Visit(childOftblCourseModule)
                Next
            End If
            ' The same four-way split as the plans: each numbered diary event activity collection
            ' is walked in full, and duplicates across them are not filtered.
            If entity.tblDiaryEventActivityByActivityRate1 IsNot Nothing Then
                For Each childOftblDiaryEventActivity As tblDiaryEventActivity In entity.tblDiaryEventActivityByActivityRate1
                    visitor.Visit(childOftblDiaryEventActivity)
                Next
            End If
            If entity.tblDiaryEventActivityByActivityRate2 IsNot Nothing Then
                For Each childOftblDiaryEventActivity As tblDiaryEventActivity In entity.tblDiaryEventActivityByActivityRate2
                    visitor.Visit(childOftblDiaryEventActivity)
                Next
            End If
            If entity.tblDiaryEventActivityByActivityRate3 IsNot Nothing Then
                For Each childOftblDiaryEventActivity As tblDiaryEventActivity In entity.tblDiaryEventActivityByActivityRate3
                    visitor.Visit(childOftblDiaryEventActivity)
                Next
            End If
            If entity.tblDiaryEventActivityByActivityRate4 IsNot Nothing Then
                For Each childOftblDiaryEventActivity As tblDiaryEventActivity In entity.tblDiaryEventActivityByActivityRate4
                    visitor.Visit(childOftblDiaryEventActivity)
                Next
            End If
            If entity.tblDiaryPupils IsNot Nothing Then
                For Each childOftblDiaryPupil As tblDiaryPupil In entity.tblDiaryPupils
                    visitor.Visit(childOftblDiaryPupil)
                Next
            End If
            If entity.tblGroupMemberBillingPeriods IsNot Nothing Then
                For Each childOftblGroupMemberBillingPeriod As tblGroupMemberBillingPeriod In entity.tblGroupMemberBillingPeriods
                    visitor.Visit(childOftblGroupMemberBillingPeriod)
                Next
            End If
            If entity.tblLiveProspectusActivityByActivityRate1 IsNot Nothing Then
                For Each childOftblLiveProspectusActivity As tblLiveProspectusActivity In entity.tblLiveProspectusActivityByActivityRate1
                    visitor.Visit(childOftblLiveProspectusActivity)
                Next
            End If
            If entity.tblLiveProspectusActivityByActivityRate2 IsNot Nothing Then
                For Each childOftblLiveProspectusActivity As tblLiveProspectusActivity In entity.tblLiveProspectusActivityByActivityRate2
                    visitor.Visit(childOftblLiveProspectusActivity)
                Next
            End If
            If entity.tblLiveProspectusActivityByActivityRate3 IsNot Nothing Then
                For Each childOftblLiveProspectusActivity As tblLiveProspectusActivity In entity.tblLiveProspectusActivityByActivityRate3
                    visitor.Visit(childOftblLiveProspectusActivity)
                Next
            End If
            If entity.tblLiveProspectusActivityByActivityRate4 IsNot Nothing Then
                For Each childOftblLiveProspectusActivity As tblLiveProspectusActivity In entity.tblLiveProspectusActivityByActivityRate4
                    visitor.Visit(childOftblLiveProspectusActivity)
                Next
            End If
            ' Unlike the numbered relations above, online tuition lines are walked through one
            ' collection only. Each entry in it produces exactly one Visit call from this rate.
            If entity.tblOnlineTuitionLines IsNot Nothing Then
                For Each childOftblOnlineTuitionLine As tblOnlineTuitionLine In entity.tblOnlineTuitionLines
                    visitor.Visit(childOftblOnlineTuitionLine)
                Next
            End If
            If entity.tblProspectuByActivityRate1 IsNot Nothing Then
                For Each childOftblProspectu As tblProspectu In entity.tblProspectuByActivityRate1
                    visitor.Visit(childOftblProspectu)
                Next
            End If
            If entity.tblProspectuByActivityRate2 IsNot Nothing Then
                For Each childOftblProspectu As tblProspectu In entity.tblProspectuByActivityRate2
                    visitor.Visit(childOftblProspectu)
                Next
            End If
            If entity.tblProspectuByActivityRate3 IsNot Nothing Then
                For Each childOftblProspectu As tblProspectu In entity.tblProspectuByActivityRate3
                    visitor.Visit(childOftblProspectu)
                Next
            End If
            If entity.tblProspectuByActivityRate4 IsNot Nothing Then
                For Each childOftblProspectu As tblProspectu In entity.tblProspectuByActivityRate4
                    visitor.Visit(childOftblProspectu)
                Next
            End If
            ' TraversetblActivityPlan also passes its tblPupilApplications. An application
            ' reachable from both a rate and a plan is handed over once from each.
            If entity.tblPupilApplications IsNot Nothing Then
                For Each childOftblPupilApplication As tblPupilApplication In entity.tblPupilApplications
                    visitor.Visit(childOftblPupilApplication)
                Next
            End If
            If entity.tblPupilTuitions IsNot Nothing Then
                For Each childOftblPupilTuition As tblPupilTuition In entity.tblPupilTuitions
                    visitor.Visit(childOftblPupilTuition)
                Next
            End If
            If entity.tblPupilTuitionCredits IsNot Nothing Then
                For Each childOftblPupilTuitionCredit As tblPupilTuitionCredit In entity.tblPupilTuitionCredits
                    visitor.Visit(childOftblPupilTuitionCredit)
                Next
            End If
            If entity.tblResourceApplications IsNot Nothing Then
                For Each childOftblResourceApplication As tblResourceApplication In entity.tblResourceApplications
                    visitor.Visit(childOftblResourceApplication)
                Next
            End If
            If entity.tblResourceGroups IsNot Nothing Then
                For Each childOftblResourceGroup As tblResourceGroup In entity.tblResourceGroups
                    visitor.Visit(childOftblResourceGroup)
                Next
            End If
            If entity.tblResourceHireLoanRequirements IsNot Nothing Then
                For Each childOftblResourceHireLoanRequirement As tblResourceHireLoanRequirement In entity.tblResourceHireLoanRequirements
                    visitor.Visit(childOftblResourceHireLoanRequirement)
                Next
            End If
            If entity.tblSubscriptions IsNot Nothing Then
                For Each childOftblSubscription As tblSubscription In entity.tblSubscriptions
                    visitor.Visit(childOftblSubscription)
                Next
            End If
            If entity.tblSubscriptionApplications IsNot Nothing Then
                For Each childOftblSubscriptionApplication As tblSubscriptionApplication In entity.tblSubscriptionApplications
                    visitor.Visit(childOftblSubscriptionApplication)
                Next
            End If
            If entity.tblSubscriptionMemberBillingPeriods IsNot Nothing Then
                For Each childOftblSubscriptionMemberBillingPeriod As tblSubscriptionMemberBillingPeriod In entity.tblSubscriptionMemberBillingPeriods
                    visitor.Visit(childOftblSubscriptionMemberBillingPeriod)
                Next
            End If
            ' Groups listed here are also passed one at a time by TraversetblActivityPlan through
            ' its tblGroup property, and by TraversetblArea through its tblGroups.
            If entity.tblGroups IsNot Nothing Then
                For Each childOftblGroup As tblGroup In entity.tblGroups
                    visitor.Visit(childOftblGroup)
                Next
            End If
            If entity.tblGroupWaitingLists IsNot Nothing Then
                For Each childOftblGroupWaitingList As tblGroupWaitingList In entity.tblGroupWaitingLists
                    visitor.Visit(childOftblGroupWaitingList)
                Next
            End If
            If entity.tblPupilWaitingLists IsNot Nothing Then
                For Each childOftblPupilWaitingList As tblPupilWaitingList In entity.tblPupilWaitingLists
                    visitor.Visit(childOftblPupilWaitingList)
                Next
            End If
            If entity.tblPupilBillingPeriods IsNot Nothing Then
                For Each childOftblPupilBillingPeriod As tblPupilBillingPeriod In entity.tblPupilBillingPeriods
                    visitor.Visit(childOftblPupilBillingPeriod)
                Next
            End If
            If entity.tblOnlineApplicationLines IsNot Nothing Then
                For Each childOftblOnlineApplicationLine As tblOnlineApplicationLine In entity.tblOnlineApplicationLines
                    visitor.Visit(childOftblOnlineApplicationLine)
                Next
            End If
            ' The last two collections, debtor billing adjustments and DL invoice lines, close the
            ' rate's walk in that order, after the online application lines.
            If entity.tblDebtorBillingAdjustments IsNot Nothing Then
                For Each childOftblDebtorBillingAdjustment As tblDebtorBillingAdjustment In entity.tblDebtorBillingAdjustments
                    visitor.Visit(childOftblDebtorBillingAdjustment)
                Next
            End If
            If entity.tblDLInvoiceLines IsNot Nothing Then
                For Each childOftblDLInvoiceLine As tblDLInvoiceLine In entity.tblDLInvoiceLines
                    visitor.Visit(childOftblDLInvoiceLine)
                Next
            End If
        End Sub

        ''' <summary>
        ''' Passes the funding first and then the owning rate, with at most two Visit calls. Either
        ''' is skipped when Nothing.
        ''' </summary>
        Public Shared Sub TraversetblActivityRateCharge(ByVal entity As tblActivityRateCharge, ByVal visitor As EntitiesIterator)
            If entity.tblFunding IsNot Nothing Then
                visitor.Visit(entity.tblFunding)
            End If
            If entity.tblActivityRate IsNot Nothing Then
                visitor.Visit(entity.tblActivityRate)
            End If
        End Sub

        ''' <summary>
        ''' Empty like Traversesysdiagram: a rule passes nothing to the visitor and reads neither
        ''' argument, so Nothing for either is harmless.
        ''' </summary>
        Public Shared Sub TraversetblActivityRateRule(ByVal entity As tblActivityRateRule, ByVal visitor As EntitiesIterator)
        End Sub

        ''' <summary>
        ''' Passes up to four single references in the order billing period, DL invoice, rate,
        ''' pupil. There are no collections, so one result produces at most four Visit calls.
        ''' </summary>
        Public Shared Sub TraversetblActivityRateRuleResult(ByVal entity As tblActivityRateRuleResult, ByVal visitor As EntitiesIterator)
            ' Each reference is checked separately. A result with only a rate and a pupil set
            ' produces two calls, rate first.
            If entity.tblBillingPeriod IsNot Nothing Then
                visitor.Visit(entity.tblBillingPeriod)
            End If
            If entity.tblDLInvoice IsNot Nothing Then
                visitor.Visit(entity.tblDLInvoice)
            End If
            If entity.tblActivityRate IsNot Nothing Then
                visitor.Visit(entity.tblActivityRate)
            End If
            If entity.tblPupil IsNot Nothing Then
                visitor.Visit(entity.tblPupil)
            End If
        End Sub

        ''' <summary>
        ''' Same shape as TraversetblActivityClassification, so groups reached through their
        ''' activity type are passed in the same way.
        ''' </summary>
        Public Shared Sub TraversetblActivityType(ByVal entity As tblActivityType, ByVal visitor As EntitiesIterator)
            If entity.tblActivityGroups IsNot Nothing Then
                For Each childOftblActivityGroup As tblActivityGroup In entity.tblActivityGroups
                    visitor.Visit(childOftblActivityGroup)
                Next
            End If
        End Sub

        ''' <summary>
        ''' Passes the activity group first and then each school. An alloc hour with a group and
        ''' three schools produces four calls, with the group first.
        ''' </summary>
        Public Shared Sub TraversetblAllocHour(ByVal entity As tblAllocHour, ByVal visitor As EntitiesIterator)
            If entity.tblActivityGroup IsNot Nothing Then
                visitor.Visit(entity.tblActivityGroup)
            End If
            If entity.tblSchools IsNot Nothing Then
                For Each childOftblSchool As tblSchool In entity.tblSchools
                    visitor.Visit(childOftblSchool)
                Next
            End If
        End Sub

        ''' <summary>
        ''' Passes four collections in order (centres, groups, schools, teachers) and no single
        ''' references, so every call here is for an entity listed under the area.
        ''' </summary>
        Public Shared Sub TraversetblArea(ByVal entity As tblArea, ByVal visitor As EntitiesIterator)
            If entity.tblCentres IsNot Nothing Then
                For Each childOftblCentre As tblCentre In entity.tblCentres
                    visitor.Visit(childOftblCentre)
                Next
            End If
            If entity.tblGroups IsNot Nothing Then
                For Each childOftblGroup As tblGroup In entity.tblGroups
                    visitor.Visit(childOftblGroup)
                Next
            End If
            ' A school listed under an alloc hour can also be listed here. The two methods pass it
            ' independently, so a walk that reaches both parents hands it to the visitor twice.
            If entity.tblSchools IsNot Nothing Then
                For Each childOftblSchool As tblSchool In entity.tblSchools
                    visitor.Visit(childOftblSchool)
                Next
            End If
            If entity.tblTeachers IsNot Nothing Then
                For Each childOftblTeacher As tblTeacher In entity.tblTeachers
                    visitor.Visit(childOftblTeacher)
                Next
            End If
        End Sub

    End Class

End Namespace
