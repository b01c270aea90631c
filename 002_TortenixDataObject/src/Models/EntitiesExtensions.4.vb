' Hands each directly related entity of a given entity to an EntitiesIterator, one Visit call per
' neighbour. Each Traverse method reads one entity's navigation properties. It calls Visit once
' for every single reference that is not Nothing, and once for each element of every collection
' that is not Nothing, in the order the properties are written. The entity passed in is never
' itself handed to Visit, and no method here calls another, so the walk is one level deep unless
' the visitor calls back into these methods. Most links are read from both ends: a debtor lists
' its remissions and each remission points back to its debtor. Nothing here records which entities
' were already seen, so whether a recursive walk stops is decided entirely by the visitor.
Namespace Models

Partial Public Class EntitiesExtensions

    ''' <summary>
    ''' The four contact references are visited first: debtor, primary, secondary, then third. After
    ''' them come the twenty-six child collections. A debtor with three contacts set and two
    ''' remissions causes five Visit calls. The contact slots are separate properties, so one
    ''' contact object placed in two slots is visited twice.
    ''' </summary>
    Public Shared Sub TraversetblDebtor(entity As tblDebtor, ByVal visitor As EntitiesIterator)
        ' The entity argument is not checked. Passing Nothing throws a NullReferenceException on
        ' this first property read, before any visit happens. A navigation property that is
        ' Nothing is skipped silently rather than reported.
        If entity.tblContactByDebtor IsNot Nothing Then
            visitor.Visit(entity.tblContactByDebtor)
        End If
        If entity.tblContactByPrimaryContactID IsNot Nothing Then
            visitor.Visit(entity.tblContactByPrimaryContactID)
        End If
        If entity.tblContactBySecondaryContactID IsNot Nothing Then
            visitor.Visit(entity.tblContactBySecondaryContactID)
        End If
        If entity.tblContactByThirdContactID IsNot Nothing Then
            visitor.Visit(entity.tblContactByThirdContactID)
        End If
        ' Collections are walked in their own enumeration order, and Visit runs while the
        ' enumeration is still open. A visitor that adds to or removes from the collection being
        ' walked risks breaking the For Each loop.
        If entity.tblDebtorRemissions IsNot Nothing Then
            ' For Each does not filter its elements, so a Nothing element inside the collection
            ' still reaches Visit. An empty collection causes no calls at all.
            For Each child As tblDebtorRemission In entity.tblDebtorRemissions
                visitor.Visit(child)
            Next
        End If
        ' The diary pupils reached here each hold a tblDebtor reference. TraversetblDiaryPupil
        ' visits that reference, which closes a debtor, pupil, debtor loop for any visitor that
        ' recurses.
        If entity.tblDiaryPupils IsNot Nothing Then
            For Each child As tblDiaryPupil In entity.tblDiaryPupils
                visitor.Visit(child)
            Next
        End If
        If entity.tblDLCreditSubmissions IsNot Nothing Then
            For Each child As tblDLCreditSubmission In entity.tblDLCreditSubmissions
                visitor.Visit(child)
            Next
        End If
        If entity.tblDLInvoices IsNot Nothing Then
            For Each child As tblDLInvoice In entity.tblDLInvoices
                visitor.Visit(child)
            Next
        End If
        If entity.tblEventDelegates IsNot Nothing Then
            For Each child As tblEventDelegate In entity.tblEventDelegates
                visitor.Visit(child)
            Next
        End If
        If entity.tblExternalBadDebts IsNot Nothing Then
            For Each child As tblExternalBadDebt In entity.tblExternalBadDebts
                visitor.Visit(child)
            Next
        End If
        If entity.tblGroupMemberBillingPeriods IsNot Nothing Then
            For Each child As tblGroupMemberBillingPeriod In entity.tblGroupMemberBillingPeriods
                visitor.Visit(child)
            Next
        End If
        If entity.tblGroupWaitingLists IsNot Nothing Then
            For Each child As tblGroupWaitingList In entity.tblGroupWaitingLists
                visitor.Visit(child)
            Next
        End If
        If entity.tblInternalBillings IsNot Nothing Then
            For Each child As tblInternalBilling In entity.tblInternalBillings
                visitor.Visit(child)
            Next
        End If
        If entity.tblJournalLines IsNot Nothing Then
            For Each child As tblJournalLine In entity.tblJournalLines
                visitor.Visit(child)
            Next
        End If
        If entity.tblOnlineTuitions IsNot Nothing Then
            For Each child As tblOnlineTuition In entity.tblOnlineTuitions
                visitor.Visit(child)
            Next
        End If
        If entity.tblPayslipLines IsNot Nothing Then
            For Each child As tblPayslipLine In entity.tblPayslipLines
                visitor.Visit(child)
            Next
        End If
        If entity.tblPupilApplications IsNot Nothing Then
            For Each child As tblPupilApplication In entity.tblPupilApplications
                visitor.Visit(child)
            Next
        End If
        If entity.tblPupilBillingPeriods IsNot Nothing Then
            For Each child As tblPupilBillingPeriod In entity.tblPupilBillingPeriods
                visitor.Visit(child)
            Next
        End If
        If entity.tblPupilTuitions IsNot Nothing Then
            For Each child As tblPupilTuition In entity.tblPupilTuitions
                visitor.Visit(child)
            Next
        End If
        If entity.tblPupilTuitionCredits IsNot Nothing Then
            For Each child As tblPupilTuitionCredit In entity.tblPupilTuitionCredits
                visitor.Visit(child)
            Next
        End If
        If entity.tblPupilWaitingLists IsNot Nothing Then
            For Each child As tblPupilWaitingList In entity.tblPupilWaitingLists
                visitor.Visit(child)
            Next
        End If
        If entity.tblResourceApplications IsNot Nothing Then
            For Each child As tblResourceApplication In entity.tblResourceApplications
                visitor.Visit(child)
            Next
        End If
        If entity.tblResourceHireLoans IsNot Nothing Then
            For Each child As tblResourceHireLoan In entity.tblResourceHireLoans
                visitor.Visit(child)
            Next
        End If
        If entity.tblReturnedReceipts IsNot Nothing Then
            For Each child As tblReturnedReceipt In entity.tblReturnedReceipts
                visitor.Visit(child)
            Next
        End If
        If entity.tblSponsors IsNot Nothing Then
            For Each child As tblSponsor In entity.tblSponsors
                visitor.Visit(child)
            Next
        End If
        If entity.tblSubscriptionApplications IsNot Nothing Then
            For Each child As tblSubscriptionApplication In entity.tblSubscriptionApplications
                visitor.Visit(child)
            Next
        End If
        If entity.tblSubscriptionMemberBillingPeriods IsNot Nothing Then
            For Each child As tblSubscriptionMemberBillingPeriod In entity.tblSubscriptionMemberBillingPeriods
                visitor.Visit(child)
            Next
        End If
        If entity.tblSummons IsNot Nothing Then
            For Each child As tblSummon In entity.tblSummons
                visitor.Visit(child)
            Next
        End If
        If entity.tblDLCredits IsNot Nothing Then
            For Each child As tblDLCredit In entity.tblDLCredits
                visitor.Visit(child)
            Next
        End If
        ' Billing adjustments are the last collection walked. TraversetblDebtorBillingAdjustment
        ' leads back here through its own tblDebtor reference.
        If entity.tblDebtorBillingAdjustments IsNot Nothing Then
            For Each child As tblDebtorBillingAdjustment In entity.tblDebtorBillingAdjustments
                visitor.Visit(child)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Only single references are read here, up to seven of them, and no collections. An adjustment
    ''' with just a debtor and a department set causes exactly two Visit calls. Both the debtor and
    ''' the department list adjustments in their own collections, so this method is the reverse side
    ''' of those two links.
    ''' </summary>
    Public Shared Sub TraversetblDebtorBillingAdjustment(entity As tblDebtorBillingAdjustment, ByVal visitor As EntitiesIterator)
        If entity.tblActivityRate IsNot Nothing Then
            visitor.Visit(entity.tblActivityRate)
        End If
        If entity.tblBillingPeriod IsNot Nothing Then
            visitor.Visit(entity.tblBillingPeriod)
        End If
        If entity.tblDebtor IsNot Nothing Then
            visitor.Visit(entity.tblDebtor)
        End If
        If entity.tblDepartment IsNot Nothing Then
            visitor.Visit(entity.tblDepartment)
        End If
        If entity.tblDLInvoice IsNot Nothing Then
            visitor.Visit(entity.tblDLInvoice)
        End If
        If entity.tblFunding IsNot Nothing Then
            visitor.Visit(entity.tblFunding)
        End If
        If entity.tblLedgerCode IsNot Nothing Then
            visitor.Visit(entity.tblLedgerCode)
        End If
    End Sub

    ''' <summary>
    ''' The header walks every one of its lines. TraversetblDebtorPaymentInterfaceLine visits the
    ''' header back, so a recursive visitor goes header, line, header unless it tracks what it has
    ''' seen. A header with three lines causes three Visit calls.
    ''' </summary>
    Public Shared Sub TraversetblDebtorPaymentInterface(entity As tblDebtorPaymentInterface, ByVal visitor As EntitiesIterator)
        If entity.tblDebtorPaymentInterfaceLines IsNot Nothing Then
            For Each child As tblDebtorPaymentInterfaceLine In entity.tblDebtorPaymentInterfaceLines
                visitor.Visit(child)
            Next
        End If
    End Sub

    ''' <summary>
    ''' This reads only the owning interface reference, the mirror of the loop in
    ''' TraversetblDebtorPaymentInterface. A line with no header set causes no calls.
    ''' </summary>
    Public Shared Sub TraversetblDebtorPaymentInterfaceLine(entity As tblDebtorPaymentInterfaceLine, ByVal visitor As EntitiesIterator)
        If entity.tblDebtorPaymentInterface IsNot Nothing Then
            visitor.Visit(entity.tblDebtorPaymentInterface)
        End If
    End Sub

    ''' <summary>
    ''' A remission row links one debtor to one remission. Both ends are visited in that order, and
    ''' either end can be Nothing independently. The debtor end leads back through the
    ''' tblDebtorRemissions collection in TraversetblDebtor.
    ''' </summary>
    Public Shared Sub TraversetblDebtorRemission(entity As tblDebtorRemission, ByVal visitor As EntitiesIterator)
        If entity.tblDebtor IsNot Nothing Then
            visitor.Visit(entity.tblDebtor)
        End If
        If entity.tblRemission IsNot Nothing Then
            visitor.Visit(entity.tblRemission)
        End If
    End Sub

    ''' <summary>
    ''' Up to three references are visited: billing type, invoice, then transaction type. The
    ''' invoice reference is the same kind also reached from TraversetblDebtorBillingAdjustment.
    ''' </summary>
    Public Shared Sub TraversetblDebtorsLetter(entity As tblDebtorsLetter, ByVal visitor As EntitiesIterator)
        If entity.tblBillingType IsNot Nothing Then
            visitor.Visit(entity.tblBillingType)
        End If
        If entity.tblDLInvoice IsNot Nothing Then
            visitor.Visit(entity.tblDLInvoice)
        End If
        If entity.tblTransType IsNot Nothing Then
            visitor.Visit(entity.tblTransType)
        End If
    End Sub

    ''' <summary>
    ''' A department has no single references here, only twenty-three collections, walked in the
    ''' order written. A department with ten journal lines and two teachers, and every other
    ''' collection empty or Nothing, causes twelve Visit calls.
    ''' </summary>
    Public Shared Sub TraversetblDepartment(entity As tblDepartment, ByVal visitor As EntitiesIterator)
        If entity.tblCashPaids IsNot Nothing Then
            For Each child As tblCashPaid In entity.tblCashPaids
                visitor.Visit(child)
            Next
        End If
        If entity.tblCheques IsNot Nothing Then
            For Each child As tblCheque In entity.tblCheques
                visitor.Visit(child)
            Next
        End If
        If entity.tblCLCreditLines IsNot Nothing Then
            For Each child As tblCLCreditLine In entity.tblCLCreditLines
                visitor.Visit(child)
            Next
        End If
        If entity.tblCLInvoiceLines IsNot Nothing Then
            For Each child As tblCLInvoiceLine In entity.tblCLInvoiceLines
                visitor.Visit(child)
            Next
        End If
        If entity.tblCreditTransfers IsNot Nothing Then
            For Each child As tblCreditTransfer In entity.tblCreditTransfers
                visitor.Visit(child)
            Next
        End If
        If entity.tblDLCreditLines IsNot Nothing Then
            For Each child As tblDLCreditLine In entity.tblDLCreditLines
                visitor.Visit(child)
            Next
        End If
        If entity.tblDLCreditLineSubmissions IsNot Nothing Then
            For Each child As tblDLCreditLineSubmission In entity.tblDLCreditLineSubmissions
                visitor.Visit(child)
            Next
        End If
        If entity.tblInternalBillingLines IsNot Nothing Then
            For Each child As tblInternalBillingLine In entity.tblInternalBillingLines
                visitor.Visit(child)
            Next
        End If
        ' Journal lines, pupil tuition credits, resource applications, subscription applications
        ' and billing adjustments also hang off a debtor. An item tied to both a debtor and a
        ' department can therefore be reached from either side of a walk.
        If entity.tblJournalLines IsNot Nothing Then
            For Each child As tblJournalLine In entity.tblJournalLines
                visitor.Visit(child)
            Next
        End If
        If entity.tblOpportunities IsNot Nothing Then
            For Each child As tblOpportunity In entity.tblOpportunities
                visitor.Visit(child)
            Next
        End If
        If entity.tblParameterAccountings IsNot Nothing Then
            For Each child As tblParameterAccounting In entity.tblParameterAccountings
                visitor.Visit(child)
            Next
        End If
        If entity.tblPupilTuitionCredits IsNot Nothing Then
            For Each child As tblPupilTuitionCredit In entity.tblPupilTuitionCredits
                visitor.Visit(child)
            Next
        End If
        If entity.tblResourceApplications IsNot Nothing Then
            For Each child As tblResourceApplication In entity.tblResourceApplications
                visitor.Visit(child)
            Next
        End If
        If entity.tblResourceGroups IsNot Nothing Then
            For Each child As tblResourceGroup In entity.tblResourceGroups
                visitor.Visit(child)
            Next
        End If
        If entity.tblSubscriptions IsNot Nothing Then
            For Each child As tblSubscription In entity.tblSubscriptions
                visitor.Visit(child)
            Next
        End If
        If entity.tblSubscriptionApplications IsNot Nothing Then
            For Each child As tblSubscriptionApplication In entity.tblSubscriptionApplications
                visitor.Visit(child)
            Next
        End If
        If entity.tblCentres IsNot Nothing Then
            For Each child As tblCentre In entity.tblCentres
                visitor.Visit(child)
            Next
        End If
        If entity.tblGroups IsNot Nothing Then
            For Each child As tblGroup In entity.tblGroups
                visitor.Visit(child)
            Next
        End If
        If entity.tblSchools IsNot Nothing Then
            For Each child As tblSchool In entity.tblSchools
                visitor.Visit(child)
            Next
        End If
        If entity.tblParameterFinances IsNot Nothing Then
            For Each child As tblParameterFinance In entity.tblParameterFinances
                visitor.Visit(child)
            Next
        End If
        If entity.tblTeachers IsNot Nothing Then
            For Each child As tblTeacher In entity.tblTeachers
                visitor.Visit(child)
            Next
        End If
        ' Department adjustments close the same loop as the debtor side: each adjustment's
        ' tblDepartment reference leads back to this department.
        If entity.tblDebtorBillingAdjustments IsNot Nothing Then
            For Each child As tblDebtorBillingAdjustment In entity.tblDebtorBillingAdjustments
                visitor.Visit(child)
            Next
        End If
        If entity.tblDLInvoiceLines IsNot Nothing Then
            For Each child As tblDLInvoiceLine In entity.tblDLInvoiceLines
                visitor.Visit(child)
            Next
        End If
    End Sub

    ''' <summary>
    ''' The single event reference comes before the activities collection. The event in turn lists
    ''' its diaries in TraversetblDiaryEvent, giving a diary, event, diary round trip.
    ''' </summary>
    Public Shared Sub TraversetblDiary(entity As tblDiary, ByVal visitor As EntitiesIterator)
        If entity.tblDiaryEvent IsNot Nothing Then
            visitor.Visit(entity.tblDiaryEvent)
        End If
        If entity.tblDiaryActivities IsNot Nothing Then
            For Each child As tblDiaryActivity In entity.tblDiaryActivities
                visitor.Visit(child)
            Next
        End If
    End Sub

    ''' <summary>
    ''' The parent diary and task result are visited before the pupil and teacher collections. Each
    ''' pupil and each teacher points back to this activity through its tblDiaryActivity reference.
    ''' </summary>
    Public Shared Sub TraversetblDiaryActivity(entity As tblDiaryActivity, ByVal visitor As EntitiesIterator)
        If entity.tblDiary IsNot Nothing Then
            visitor.Visit(entity.tblDiary)
        End If
        If entity.tblTaskResult IsNot Nothing Then
            visitor.Visit(entity.tblTaskResult)
        End If
        If entity.tblDiaryPupils IsNot Nothing Then
            For Each child As tblDiaryPupil In entity.tblDiaryPupils
                visitor.Visit(child)
            Next
        End If
        If entity.tblDiaryTeachers IsNot Nothing Then
            For Each child As tblDiaryTeacher In entity.tblDiaryTeachers
                visitor.Visit(child)
            Next
        End If
    End Sub

    ''' <summary>
    ''' An event has no single references here. Its diaries are visited first, then its event
    ''' activities, and both kinds point back to the event.
    ''' </summary>
    Public Shared Sub TraversetblDiaryEvent(entity As tblDiaryEvent, ByVal visitor As EntitiesIterator)
        If entity.tblDiaries IsNot Nothing Then
            For Each child As tblDiary In entity.tblDiaries
                visitor.Visit(child)
            Next
        End If
        If entity.tblDiaryEventActivities IsNot Nothing Then
            For Each child As tblDiaryEventActivity In entity.tblDiaryEventActivities
                visitor.Visit(child)
            Next
        End If
    End Sub

    ''' <summary>
    ''' The four activity-rate slots are independent properties. An activity with the same rate
    ''' object in all four slots causes four Visit calls with that one object, plus one for each
    ''' other reference that is set.
    ''' </summary>
    Public Shared Sub TraversetblDiaryEventActivity(entity As tblDiaryEventActivity, ByVal visitor As EntitiesIterator)
        If entity.tblActivity IsNot Nothing Then
            visitor.Visit(entity.tblActivity)
        End If
        If entity.tblBillingType IsNot Nothing Then
            visitor.Visit(entity.tblBillingType)
        End If
        If entity.tblDiaryEvent IsNot Nothing Then
            visitor.Visit(entity.tblDiaryEvent)
        End If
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
        If entity.tblContact IsNot Nothing Then
            visitor.Visit(entity.tblContact)
        End If
    End Sub

    ''' <summary>
    ''' A diary pupil has twelve single references and no collections. A pupil with only its
    ''' activity, tuition and debtor set causes three Visit calls. The activity and debtor
    ''' references each lead back to a collection that lists this pupil.
    ''' </summary>
    Public Shared Sub TraversetblDiaryPupil(entity As tblDiaryPupil, ByVal visitor As EntitiesIterator)
        If entity.tblAssessment IsNot Nothing Then
            visitor.Visit(entity.tblAssessment)
        End If
        If entity.tblCoachRouteStop IsNot Nothing Then
            visitor.Visit(entity.tblCoachRouteStop)
        End If
        If entity.tblDiaryActivity IsNot Nothing Then
            visitor.Visit(entity.tblDiaryActivity)
        End If
        If entity.tblPupilPath IsNot Nothing Then
            visitor.Visit(entity.tblPupilPath)
        End If
        If entity.tblPupilTuition IsNot Nothing Then
            visitor.Visit(entity.tblPupilTuition)
        End If
        If entity.tblRegisterKey IsNot Nothing Then
            visitor.Visit(entity.tblRegisterKey)
        End If
        If entity.tblSubsidy IsNot Nothing Then
            visitor.Visit(entity.tblSubsidy)
        End If
        If entity.tblActivityRate IsNot Nothing Then
            visitor.Visit(entity.tblActivityRate)
        End If
        If entity.tblContact IsNot Nothing Then
            visitor.Visit(entity.tblContact)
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
    End Sub

    ''' <summary>
    ''' The teacher row mirrors the pupil row on a smaller scale: four references, the first of
    ''' which leads back to the owning activity's tblDiaryTeachers collection.
    ''' </summary>
    Public Shared Sub TraversetblDiaryTeacher(entity As tblDiaryTeacher, ByVal visitor As EntitiesIterator)
        If entity.tblDiaryActivity IsNot Nothing Then
            visitor.Visit(entity.tblDiaryActivity)
        End If
        If entity.tblTaskResult IsNot Nothing Then
            visitor.Visit(entity.tblTaskResult)
        End If
        If entity.tblContact IsNot Nothing Then
            visitor.Visit(entity.tblContact)
        End If
        If entity.tblPayScale IsNot Nothing Then
            visitor.Visit(entity.tblPayScale)
        End If
    End Sub

    ''' <summary>
    ''' The three single references are visited before the breaks collection. Each break refers back
    ''' to this activity, as TraversetblDiaryTeacherActivityBreak shows.
    ''' </summary>
    Public Shared Sub TraversetblDiaryTeacherActivity(entity As tblDiaryTeacherActivity, ByVal visitor As EntitiesIterator)
        If entity.tblDiaryVenue IsNot Nothing Then
            visitor.Visit(entity.tblDiaryVenue)
        End If
        If entity.tblTaskResult IsNot Nothing Then
            visitor.Visit(entity.tblTaskResult)
        End If
        If entity.tblTeacherContractLineDetail IsNot Nothing Then
            visitor.Visit(entity.tblTeacherContractLineDetail)
        End If
        If entity.tblDiaryTeacherActivityBreaks IsNot Nothing Then
            For Each child As tblDiaryTeacherActivityBreak In entity.tblDiaryTeacherActivityBreaks
                visitor.Visit(child)
            Next
        End If
    End Sub

    ''' <summary>
    ''' The only link read is the parent activity. A break with no parent set produces no calls.
    ''' </summary>
    Public Shared Sub TraversetblDiaryTeacherActivityBreak(entity As tblDiaryTeacherActivityBreak, ByVal visitor As EntitiesIterator)
        If entity.tblDiaryTeacherActivity IsNot Nothing Then
            visitor.Visit(entity.tblDiaryTeacherActivity)
        End If
    End Sub

    ''' <summary>
    ''' The first three references match those of TraversetblDiaryTeacherActivity. The contact
    ''' reference adds a fourth. The venue reference leads back to the tblDiaryUsers collection
    ''' walked in TraversetblDiaryVenue.
    ''' </summary>
    Public Shared Sub TraversetblDiaryUser(entity As tblDiaryUser, ByVal visitor As EntitiesIterator)
        If entity.tblDiaryVenue IsNot Nothing Then
            visitor.Visit(entity.tblDiaryVenue)
        End If
        If entity.tblTaskResult IsNot Nothing Then
            visitor.Visit(entity.tblTaskResult)
        End If
        If entity.tblTeacherContractLineDetail IsNot Nothing Then
            visitor.Visit(entity.tblTeacherContractLineDetail)
        End If
        If entity.tblContact IsNot Nothing Then
            visitor.Visit(entity.tblContact)
        End If
    End Sub

    ''' <summary>
    ''' The order is mixed: the two collections come first, then four single references, then the
    ''' attendance collection. A venue with two teacher activities, one user, both room slots set
    ''' and no attendances causes five Visit calls. The room and original room slots are read
    ''' separately, so one room object in both slots is visited twice.
    ''' </summary>
    Public Shared Sub TraversetblDiaryVenue(entity As tblDiaryVenue, ByVal visitor As EntitiesIterator)
        If entity.tblDiaryTeacherActivities IsNot Nothing Then
            For Each child As tblDiaryTeacherActivity In entity.tblDiaryTeacherActivities
                visitor.Visit(child)
            Next
        End If
        If entity.tblDiaryUsers IsNot Nothing Then
            For Each child As tblDiaryUser In entity.tblDiaryUsers
                visitor.Visit(child)
            Next
        End If
        If entity.tblSchedule IsNot Nothing Then
            visitor.Visit(entity.tblSchedule)
        End If
        If entity.tblTaskResult IsNot Nothing Then
            visitor.Visit(entity.tblTaskResult)
        End If
        If entity.tblVenueRoomByVenueRoom IsNot Nothing Then
            visitor.Visit(entity.tblVenueRoomByVenueRoom)
        End If
        If entity.tblVenueRoomByOrgVenueRoom IsNot Nothing Then
            visitor.Visit(entity.tblVenueRoomByOrgVenueRoom)
        End If
        ' Attendances are read last, after all single references, so a visitor that collects
        ' results in order sees them at the end.
        If entity.tblPupilAttendances IsNot Nothing Then
            For Each child As tblPupilAttendance In entity.tblPupilAttendances
                visitor.Visit(child)
            Next
        End If
    End Sub


End Class

End Namespace
