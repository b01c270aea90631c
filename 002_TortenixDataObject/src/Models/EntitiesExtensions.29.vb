' For each entity type, a shared method takes one entity and passes the items of its related child
' collections, one by one, to a visitor's Visit method. The methods that take an EntitiesIterator
' have empty bodies and do nothing. The methods that take an EntitiesChildIterator go through the
' navigation collections in the order written, skipping any that are Nothing, and within a
' collection they follow its enumeration order. Each method visits only direct children, so
' whether the walk goes deeper depends on what Visit does with each child. The class holds no
' state of its own here, and the methods can be called in any order.
Imports Tortenix.DataObject.Models
Imports Newtonsoft.Json
Imports Tortenix.Manager.DataObject.Models

Namespace Models
Partial Public Class EntitiesExtensions


#Region "Traversals"

    ''' <summary>
    ''' The view entity and visitor are accepted but never touched, so a Nothing entity is harmless
    ''' here and no child is visited for this type.
    ''' </summary>
    Public Shared Sub TraversevwPupilGroupMembership(entity As vwPupilGroupMembership, visitor As EntitiesIterator)


    End Sub

    ''' <summary>
    ''' Like the other view traversals, this body is empty: any caller relying on it sees no Visit
    ''' calls for a vwPupilLesson.
    ''' </summary>
    Public Shared Sub TraversevwPupilLesson(entity As vwPupilLesson, visitor As EntitiesIterator)


    End Sub

    Public Shared Sub TraversevwPupilNote(entity As vwPupilNote, visitor As EntitiesIterator)


    End Sub

    Public Shared Sub TraversevwPupilResourceHireLoan(entity As vwPupilResourceHireLoan, visitor As EntitiesIterator)


    End Sub

    Public Shared Sub TraversevwPupilSubscription(entity As vwPupilSubscription, visitor As EntitiesIterator)


    End Sub

    Public Shared Sub TraversevwPupilWaitingList(entity As vwPupilWaitingList, visitor As EntitiesIterator)


    End Sub

    ''' <summary>
    ''' With an empty body, a Nothing entity or visitor causes no error here, unlike the child
    ''' traversals below, which read entity members first.
    ''' </summary>
    Public Shared Sub TraversevwResource(entity As vwResource, visitor As EntitiesIterator)


    End Sub

    Public Shared Sub TraversevwResourceHireLoan(entity As vwResourceHireLoan, visitor As EntitiesIterator)


    End Sub

    Public Shared Sub TraversevwSchool(entity As vwSchool, visitor As EntitiesIterator)


    End Sub

    Public Shared Sub TraversevwSession(entity As vwSession, visitor As EntitiesIterator)


    End Sub

    Public Shared Sub TraversevwTeacher(entity As vwTeacher, visitor As EntitiesIterator)


    End Sub

    Public Shared Sub TraversevwTeacherSession(entity As vwTeacherSession, visitor As EntitiesIterator)


    End Sub

    ''' <summary>
    ''' This is the last method of the view group that takes the EntitiesIterator visitor type; from
    ''' the next method on, traversals take EntitiesChildIterator.
    ''' </summary>
    Public Shared Sub TraversevwUser(entity As vwUser, visitor As EntitiesIterator)


    End Sub

    ''' <summary>
    ''' A sysdiagram entity yields no Visit calls, since no child collection is read from it.
    ''' </summary>
    Public Shared Sub Traversesysdiagram(entity As sysdiagram, visitor As EntitiesChildIterator)


    End Sub

    ''' <summary>
    ''' The entity itself must not be Nothing: the first property read would raise a
    ''' NullReferenceException before any child is visited. The visitor is only used once a
    ''' collection has items.
    ''' </summary>
    Public Shared Sub TraversetblAccountType(entity As tblAccountType, visitor As EntitiesChildIterator)

        ' A collection that is Nothing and one that is empty end the same way, with no Visit call.
        ' For example, 3 cash-paid items, a Nothing cash-received collection and 0 cheques give
        ' exactly 3 calls, all from the first loop.
        If entity.tblCashPaids IsNot Nothing Then
            ' For Each enumerates the live collection while Visit runs, so a Visit that adds to or
            ' removes from this same collection can make the enumerator fail for standard .NET
            ' collections.
            For Each child In entity.tblCashPaids : visitor.Visit(child) : Next
        End If
        If entity.tblCashReceiveds IsNot Nothing Then
            For Each child In entity.tblCashReceiveds : visitor.Visit(child) : Next
        End If
        If entity.tblCheques IsNot Nothing Then
            For Each child In entity.tblCheques : visitor.Visit(child) : Next
        End If
        If entity.tblCLCreditLines IsNot Nothing Then
            For Each child In entity.tblCLCreditLines : visitor.Visit(child) : Next
        End If
        If entity.tblCLInvoiceLines IsNot Nothing Then
            For Each child In entity.tblCLInvoiceLines : visitor.Visit(child) : Next
        End If
        If entity.tblCreditTransfers IsNot Nothing Then
            For Each child In entity.tblCreditTransfers : visitor.Visit(child) : Next
        End If
        If entity.tblDebitTransfers IsNot Nothing Then
            For Each child In entity.tblDebitTransfers : visitor.Visit(child) : Next
        End If
    End Sub

    ''' <summary>
    ''' The nine collections are visited strictly in the written order, so every activity plan
    ''' reaches the visitor before any diary event activity, and so on down to the online
    ''' application lines.
    ''' </summary>
    Public Shared Sub TraversetblActivity(entity As tblActivity, visitor As EntitiesChildIterator)

        If entity.tblActivityPlans IsNot Nothing Then
            For Each child In entity.tblActivityPlans : visitor.Visit(child) : Next
        End If
        If entity.tblDiaryEventActivities IsNot Nothing Then
            For Each child In entity.tblDiaryEventActivities : visitor.Visit(child) : Next
        End If
        If entity.tblLiveProspectusActivities IsNot Nothing Then
            For Each child In entity.tblLiveProspectusActivities : visitor.Visit(child) : Next
        End If
        If entity.tblOnlineTuitionLines IsNot Nothing Then
            For Each child In entity.tblOnlineTuitionLines : visitor.Visit(child) : Next
        End If
        ' The same tblOnlineTuitionLines and tblPupilWaitingLists collections also appear on other
        ' entities in this class, so one child object can reach Visit from more than one parent
        ' during a wider walk.
        If entity.tblProspectus IsNot Nothing Then
            For Each child In entity.tblProspectus : visitor.Visit(child) : Next
        End If
        If entity.tblTeacherActivities IsNot Nothing Then
            For Each child In entity.tblTeacherActivities : visitor.Visit(child) : Next
        End If
        If entity.tblTeacherContractYearAllowances IsNot Nothing Then
            For Each child In entity.tblTeacherContractYearAllowances : visitor.Visit(child) : Next
        End If
        If entity.tblPupilWaitingLists IsNot Nothing Then
            For Each child In entity.tblPupilWaitingLists : visitor.Visit(child) : Next
        End If
        If entity.tblOnlineApplicationLines IsNot Nothing Then
            For Each child In entity.tblOnlineApplicationLines : visitor.Visit(child) : Next
        End If
    End Sub

    ''' <summary>
    ''' One collection is walked, giving one Visit call per activity group, or none if the
    ''' collection is Nothing or empty.
    ''' </summary>
    Public Shared Sub TraversetblActivityClassification(entity As tblActivityClassification, visitor As EntitiesChildIterator)

        If entity.tblActivityGroups IsNot Nothing Then
            For Each child In entity.tblActivityGroups : visitor.Visit(child) : Next
        End If
    End Sub

    ''' <summary>
    ''' Activities are visited before allocated hours, so a visitor that records order sees all
    ''' activities of the group first.
    ''' </summary>
    Public Shared Sub TraversetblActivityGroup(entity As tblActivityGroup, visitor As EntitiesChildIterator)

        If entity.tblActivities IsNot Nothing Then
            For Each child In entity.tblActivities : visitor.Visit(child) : Next
        End If
        If entity.tblAllocHours IsNot Nothing Then
            For Each child In entity.tblAllocHours : visitor.Visit(child) : Next
        End If
    End Sub

    ''' <summary>
    ''' An activity plan's online tuition lines are visited here, and tblActivity and
    ''' tblActivityRate visit a collection of the same name as well.
    ''' </summary>
    Public Shared Sub TraversetblActivityPlan(entity As tblActivityPlan, visitor As EntitiesChildIterator)

        If entity.tblOnlineTuitionLines IsNot Nothing Then
            For Each child In entity.tblOnlineTuitionLines : visitor.Visit(child) : Next
        End If
        If entity.tblProvisions IsNot Nothing Then
            For Each child In entity.tblProvisions : visitor.Visit(child) : Next
        End If
        If entity.tblPupilApplications IsNot Nothing Then
            For Each child In entity.tblPupilApplications : visitor.Visit(child) : Next
        End If
        If entity.tblPupilTuitionDetails IsNot Nothing Then
            For Each child In entity.tblPupilTuitionDetails : visitor.Visit(child) : Next
        End If
    End Sub

    ''' <summary>
    ''' This is the widest traversal, with 38 collections checked one after another; each check is
    ''' independent, so a Nothing collection anywhere in the list skips only its own loop. For
    ''' example, 2 rate charges and a Nothing coach-route collection give 2 calls from those two
    ''' checks, and the walk goes on to the course modules.
    ''' </summary>
    Public Shared Sub TraversetblActivityRate(entity As tblActivityRate, visitor As EntitiesChildIterator)

        ' The four numbered ActivityRate collections are separate relations to the same kind of
        ' child, so one plan found in two of them is passed to Visit once for each.
        If entity.tblActivityPlanByActivityRate1 IsNot Nothing Then
            For Each child In entity.tblActivityPlanByActivityRate1 : visitor.Visit(child) : Next
        End If
        If entity.tblActivityPlanByActivityRate2 IsNot Nothing Then
            For Each child In entity.tblActivityPlanByActivityRate2 : visitor.Visit(child) : Next
        End If
        If entity.tblActivityPlanByActivityRate3 IsNot Nothing Then
            For Each child In entity.tblActivityPlanByActivityRate3 : visitor.Visit(child) : Next
        End If
        If entity.tblActivityPlanByActivityRate4 IsNot Nothing Then
            For Each child In entity.tblActivityPlanByActivityRate4 : visitor.Visit(child) : Next
        End If
        If entity.tblActivityRateCharges IsNot Nothing Then
            For Each child In entity.tblActivityRateCharges : visitor.Visit(child) : Next
        End If
        If entity.tblActivityRateRuleResults IsNot Nothing Then
            For Each child In entity.tblActivityRateRuleResults : visitor.Visit(child) : Next
        End If
        If entity.tblCoachRoutes IsNot Nothing Then
            For Each child In entity.tblCoachRoutes : visitor.Visit(child) : Next
        End If
        If entity.tblCourseModules IsNot Nothing Then
            For Each child In entity.tblCourseModules : visitor.Visit(child) : Next
        End If
        ' Diary event activities, live prospectus activities and prospectus rows each come as four
        ' numbered collections, visited 1 to 4 in turn.
        If entity.tblDiaryEventActivityByActivityRate1 IsNot Nothing Then
            For Each child In entity.tblDiaryEventActivityByActivityRate1 : visitor.Visit(child) : Next
        End If
        If entity.tblDiaryEventActivityByActivityRate2 IsNot Nothing Then
            For Each child In entity.tblDiaryEventActivityByActivityRate2 : visitor.Visit(child) : Next
        End If
        If entity.tblDiaryEventActivityByActivityRate3 IsNot Nothing Then
            For Each child In entity.tblDiaryEventActivityByActivityRate3 : visitor.Visit(child) : Next
        End If
        If entity.tblDiaryEventActivityByActivityRate4 IsNot Nothing Then
            For Each child In entity.tblDiaryEventActivityByActivityRate4 : visitor.Visit(child) : Next
        End If
        If entity.tblDiaryPupils IsNot Nothing Then
            For Each child In entity.tblDiaryPupils : visitor.Visit(child) : Next
        End If
        If entity.tblGroupMemberBillingPeriods IsNot Nothing Then
            For Each child In entity.tblGroupMemberBillingPeriods : visitor.Visit(child) : Next
        End If
        If entity.tblLiveProspectusActivityByActivityRate1 IsNot Nothing Then
            For Each child In entity.tblLiveProspectusActivityByActivityRate1 : visitor.Visit(child) : Next
        End If
        If entity.tblLiveProspectusActivityByActivityRate2 IsNot Nothing Then
            For Each child In entity.tblLiveProspectusActivityByActivityRate2 : visitor.Visit(child) : Next
        End If
        If entity.tblLiveProspectusActivityByActivityRate3 IsNot Nothing Then
            For Each child In entity.tblLiveProspectusActivityByActivityRate3 : visitor.Visit(child) : Next
        End If
        If entity.tblLiveProspectusActivityByActivityRate4 IsNot Nothing Then
            For Each child In entity.tblLiveProspectusActivityByActivityRate4 : visitor.Visit(child) : Next
        End If
        ' A rate's online tuition lines are visited between its live prospectus activities and its
        ' prospectus rows, and that order is kept for every call.
        If entity.tblOnlineTuitionLines IsNot Nothing Then
            For Each child In entity.tblOnlineTuitionLines : visitor.Visit(child) : Next
        End If
        If entity.tblProspectuByActivityRate1 IsNot Nothing Then
            For Each child In entity.tblProspectuByActivityRate1 : visitor.Visit(child) : Next
        End If
        If entity.tblProspectuByActivityRate2 IsNot Nothing Then
            For Each child In entity.tblProspectuByActivityRate2 : visitor.Visit(child) : Next
        End If
        If entity.tblProspectuByActivityRate3 IsNot Nothing Then
            For Each child In entity.tblProspectuByActivityRate3 : visitor.Visit(child) : Next
        End If
        If entity.tblProspectuByActivityRate4 IsNot Nothing Then
            For Each child In entity.tblProspectuByActivityRate4 : visitor.Visit(child) : Next
        End If
        ' Pupil applications, tuitions and tuition credits follow one another, so a visitor sees
        ' all the rate's applications before any of its tuitions.
        If entity.tblPupilApplications IsNot Nothing Then
            For Each child In entity.tblPupilApplications : visitor.Visit(child) : Next
        End If
        If entity.tblPupilTuitions IsNot Nothing Then
            For Each child In entity.tblPupilTuitions : visitor.Visit(child) : Next
        End If
        If entity.tblPupilTuitionCredits IsNot Nothing Then
            For Each child In entity.tblPupilTuitionCredits : visitor.Visit(child) : Next
        End If
        If entity.tblResourceApplications IsNot Nothing Then
            For Each child In entity.tblResourceApplications : visitor.Visit(child) : Next
        End If
        If entity.tblResourceGroups IsNot Nothing Then
            For Each child In entity.tblResourceGroups : visitor.Visit(child) : Next
        End If
        If entity.tblResourceHireLoanRequirements IsNot Nothing Then
            For Each child In entity.tblResourceHireLoanRequirements : visitor.Visit(child) : Next
        End If
        If entity.tblSubscriptions IsNot Nothing Then
            For Each child In entity.tblSubscriptions : visitor.Visit(child) : Next
        End If
        If entity.tblSubscriptionApplications IsNot Nothing Then
            For Each child In entity.tblSubscriptionApplications : visitor.Visit(child) : Next
        End If
        If entity.tblSubscriptionMemberBillingPeriods IsNot Nothing Then
            For Each child In entity.tblSubscriptionMemberBillingPeriods : visitor.Visit(child) : Next
        End If
        ' Groups, group waiting lists and pupil waiting lists come late in the list, after the
        ' subscription collections, as written.
        If entity.tblGroups IsNot Nothing Then
            For Each child In entity.tblGroups : visitor.Visit(child) : Next
        End If
        If entity.tblGroupWaitingLists IsNot Nothing Then
            For Each child In entity.tblGroupWaitingLists : visitor.Visit(child) : Next
        End If
        If entity.tblPupilWaitingLists IsNot Nothing Then
            For Each child In entity.tblPupilWaitingLists : visitor.Visit(child) : Next
        End If
        If entity.tblPupilBillingPeriods IsNot Nothing Then
            For Each child In entity.tblPupilBillingPeriods : visitor.Visit(child) : Next
        End If
        If entity.tblOnlineApplicationLines IsNot Nothing Then
            For Each child In entity.tblOnlineApplicationLines : visitor.Visit(child) : Next
        End If
        ' Debtor billing adjustments and DL invoice lines are the last two collections, so any
        ' state a visitor builds from them is set only after every earlier child has been visited.
        If entity.tblDebtorBillingAdjustments IsNot Nothing Then
            For Each child In entity.tblDebtorBillingAdjustments : visitor.Visit(child) : Next
        End If
        If entity.tblDLInvoiceLines IsNot Nothing Then
            For Each child In entity.tblDLInvoiceLines : visitor.Visit(child) : Next
        End If
    End Sub

    ''' <summary>
    ''' Rate charges are reached from tblActivityRate, but a charge itself has no children visited
    ''' here.
    ''' </summary>
    Public Shared Sub TraversetblActivityRateCharge(entity As tblActivityRateCharge, visitor As EntitiesChildIterator)


    End Sub

    ''' <summary>
    ''' No collection of a rate rule is walked, so passing one to this method makes no Visit call.
    ''' </summary>
    Public Shared Sub TraversetblActivityRateRule(entity As tblActivityRateRule, visitor As EntitiesChildIterator)


    End Sub

    ''' <summary>
    ''' Rule results end the walk along this branch, since this method reads nothing from the
    ''' entity.
    ''' </summary>
    Public Shared Sub TraversetblActivityRateRuleResult(entity As tblActivityRateRuleResult, visitor As EntitiesChildIterator)


    End Sub

    ''' <summary>
    ''' This has the same shape as the classification traversal: one collection of activity groups,
    ''' visited in enumeration order.
    ''' </summary>
    Public Shared Sub TraversetblActivityType(entity As tblActivityType, visitor As EntitiesChildIterator)

        If entity.tblActivityGroups IsNot Nothing Then
            For Each child In entity.tblActivityGroups : visitor.Visit(child) : Next
        End If
    End Sub

    ''' <summary>
    ''' Schools are reached both from an allocated-hour row here and from tblArea below, so the same
    ''' school can be visited through either parent.
    ''' </summary>
    Public Shared Sub TraversetblAllocHour(entity As tblAllocHour, visitor As EntitiesChildIterator)

        If entity.tblSchools IsNot Nothing Then
            For Each child In entity.tblSchools : visitor.Visit(child) : Next
        End If
    End Sub

    ''' <summary>
    ''' Centres, groups, schools and teachers are visited in that order. For example, 1 centre, a
    ''' Nothing group collection, 2 schools and 0 teachers give 3 Visit calls, the centre first.
    ''' </summary>
    Public Shared Sub TraversetblArea(entity As tblArea, visitor As EntitiesChildIterator)

        ' Each child of the area is passed as it stands, and no filtering is done, so a visitor
        ' sees every item the collection enumerates.
        If entity.tblCentres IsNot Nothing Then
            For Each child In entity.tblCentres : visitor.Visit(child) : Next
        End If
        If entity.tblGroups IsNot Nothing Then
            For Each child In entity.tblGroups : visitor.Visit(child) : Next
        End If
        If entity.tblSchools IsNot Nothing Then
            For Each child In entity.tblSchools : visitor.Visit(child) : Next
        End If
        If entity.tblTeachers IsNot Nothing Then
            For Each child In entity.tblTeachers : visitor.Visit(child) : Next
        End If
    End Sub

#End Region

End Class
End Namespace
