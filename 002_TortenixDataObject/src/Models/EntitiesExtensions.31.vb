' Walks one level of an entity graph. For each entity type, a shared Traverse method takes an
' entity and an EntitiesChildIterator and hands every member of that entity's child collections to
' the visitor's Visit method, one collection after another in a fixed order. A collection that is
' Nothing is skipped and an empty one yields no calls, so partly loaded entities can still be
' traversed. These methods never call one another and never go below the direct children, so any
' deeper walk depends on what Visit does with each child. Types with nothing to traverse get an
' empty body, which keeps one entry point of the same shape per type.
Namespace Models
Partial Public Class EntitiesExtensions

    ''' <summary>
    ''' Walks 26 debtor collections in the order written. For example, a debtor with two remissions,
    ''' tblDiaryPupils set to Nothing and an empty tblDLInvoices gets two Visit calls from those
    ''' three collections, both for the remissions and both before any other collection is read. An
    ''' exception thrown by Visit ends the walk at once, so later items and collections are not
    ''' visited. A Nothing entity fails on the first property read.
    ''' </summary>
    Public Shared Sub TraversetblDebtor(entity As tblDebtor, visitor As EntitiesChildIterator)
        ' The Nothing check lets a debtor whose collection was never populated pass without error.
        ' Each later block repeats this guard for its own collection.
        If entity.tblDebtorRemissions IsNot Nothing Then
            For Each childEntity As tblDebtorRemission In entity.tblDebtorRemissions
                ' visitor is typed as EntitiesChildIterator, so this call is bound early. The
                ' declared loop type tblDebtorRemission decides which Visit member is called, not
                ' the child's run-time type.
                visitor.Visit(childEntity)
            Next
        End If
        ' tblDiaryPupil children are also reached from tblDiaryActivity further down. If the
        ' visitor descends, one tblDiaryPupil can reach Visit through both paths, and nothing here
        ' filters repeats.
        If entity.tblDiaryPupils IsNot Nothing Then
            For Each childEntity As tblDiaryPupil In entity.tblDiaryPupils
                visitor.Visit(childEntity)
            Next
        End If
        ' tblDLCreditSubmission also sits under tblDLCredit. tblDLCredits is visited later in this
        ' method, so a visitor that descends may see a submission both here and again below its
        ' credit.
        If entity.tblDLCreditSubmissions IsNot Nothing Then
            For Each childEntity As tblDLCreditSubmission In entity.tblDLCreditSubmissions
                visitor.Visit(childEntity)
            Next
        End If
        If entity.tblDLInvoices IsNot Nothing Then
            For Each childEntity As tblDLInvoice In entity.tblDLInvoices
                visitor.Visit(childEntity)
            Next
        End If
        If entity.tblEventDelegates IsNot Nothing Then
            For Each childEntity As tblEventDelegate In entity.tblEventDelegates
                visitor.Visit(childEntity)
            Next
        End If
        If entity.tblExternalBadDebts IsNot Nothing Then
            For Each childEntity As tblExternalBadDebt In entity.tblExternalBadDebts
                visitor.Visit(childEntity)
            Next
        End If
        If entity.tblGroupMemberBillingPeriods IsNot Nothing Then
            For Each childEntity As tblGroupMemberBillingPeriod In entity.tblGroupMemberBillingPeriods
                visitor.Visit(childEntity)
            Next
        End If
        If entity.tblGroupWaitingLists IsNot Nothing Then
            For Each childEntity As tblGroupWaitingList In entity.tblGroupWaitingLists
                visitor.Visit(childEntity)
            Next
        End If
        If entity.tblInternalBillings IsNot Nothing Then
            For Each childEntity As tblInternalBilling In entity.tblInternalBillings
                visitor.Visit(childEntity)
            Next
        End If
        ' tblJournalLine is also a child collection of tblDepartment, so the same line type is
        ' reached from two parent types.
        If entity.tblJournalLines IsNot Nothing Then
            For Each childEntity As tblJournalLine In entity.tblJournalLines
                visitor.Visit(childEntity)
            Next
        End If
        If entity.tblOnlineTuitions IsNot Nothing Then
            For Each childEntity As tblOnlineTuition In entity.tblOnlineTuitions
                visitor.Visit(childEntity)
            Next
        End If
        If entity.tblPayslipLines IsNot Nothing Then
            For Each childEntity As tblPayslipLine In entity.tblPayslipLines
                visitor.Visit(childEntity)
            Next
        End If
        If entity.tblPupilApplications IsNot Nothing Then
            For Each childEntity As tblPupilApplication In entity.tblPupilApplications
                visitor.Visit(childEntity)
            Next
        End If
        If entity.tblPupilBillingPeriods IsNot Nothing Then
            For Each childEntity As tblPupilBillingPeriod In entity.tblPupilBillingPeriods
                visitor.Visit(childEntity)
            Next
        End If
        If entity.tblPupilTuitions IsNot Nothing Then
            For Each childEntity As tblPupilTuition In entity.tblPupilTuitions
                visitor.Visit(childEntity)
            Next
        End If
        If entity.tblPupilTuitionCredits IsNot Nothing Then
            For Each childEntity As tblPupilTuitionCredit In entity.tblPupilTuitionCredits
                visitor.Visit(childEntity)
            Next
        End If
        If entity.tblPupilWaitingLists IsNot Nothing Then
            For Each childEntity As tblPupilWaitingList In entity.tblPupilWaitingLists
                visitor.Visit(childEntity)
            Next
        End If
        If entity.tblResourceApplications IsNot Nothing Then
            For Each childEntity As tblResourceApplication In entity.tblResourceApplications
                visitor.Visit(childEntity)
            Next
        End If
        If entity.tblResourceHireLoans IsNot Nothing Then
            For Each childEntity As tblResourceHireLoan In entity.tblResourceHireLoans
                visitor.Visit(childEntity)
            Next
        End If
        If entity.tblReturnedReceipts IsNot Nothing Then
            For Each childEntity As tblReturnedReceipt In entity.tblReturnedReceipts
                visitor.Visit(childEntity)
            Next
        End If
        If entity.tblSponsors IsNot Nothing Then
            For Each childEntity As tblSponsor In entity.tblSponsors
                visitor.Visit(childEntity)
            Next
        End If
        If entity.tblSubscriptionApplications IsNot Nothing Then
            For Each childEntity As tblSubscriptionApplication In entity.tblSubscriptionApplications
                visitor.Visit(childEntity)
            Next
        End If
        If entity.tblSubscriptionMemberBillingPeriods IsNot Nothing Then
            For Each childEntity As tblSubscriptionMemberBillingPeriod In entity.tblSubscriptionMemberBillingPeriods
                visitor.Visit(childEntity)
            Next
        End If
        If entity.tblSummons IsNot Nothing Then
            For Each childEntity As tblSummon In entity.tblSummons
                visitor.Visit(childEntity)
            Next
        End If
        ' tblDLCredits and tblDebtorBillingAdjustments are read after tblSummons. A visitor that
        ' relies on order sees them after every other debtor collection.
        If entity.tblDLCredits IsNot Nothing Then
            For Each childEntity As tblDLCredit In entity.tblDLCredits
                visitor.Visit(childEntity)
            Next
        End If
        If entity.tblDebtorBillingAdjustments IsNot Nothing Then
            For Each childEntity As tblDebtorBillingAdjustment In entity.tblDebtorBillingAdjustments
                visitor.Visit(childEntity)
            Next
        End If
    End Sub

    ''' <summary>
    ''' The body is empty and never reads entity, so any value, Nothing included, returns without a
    ''' Visit call.
    ''' </summary>
    Public Shared Sub TraversetblDebtorBillingAdjustment(entity As tblDebtorBillingAdjustment, visitor As EntitiesChildIterator)
    End Sub

    ''' <summary>
    ''' Traverses one collection only. Each payment interface line goes to Visit in the collection's
    ''' enumeration order.
    ''' </summary>
    Public Shared Sub TraversetblDebtorPaymentInterface(entity As tblDebtorPaymentInterface, visitor As EntitiesChildIterator)
        If entity.tblDebtorPaymentInterfaceLines IsNot Nothing Then
            For Each childEntity As tblDebtorPaymentInterfaceLine In entity.tblDebtorPaymentInterfaceLines
                visitor.Visit(childEntity)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Empty, so a payment interface line produces no Visit calls of its own and ends the walk on
    ''' this branch.
    ''' </summary>
    Public Shared Sub TraversetblDebtorPaymentInterfaceLine(entity As tblDebtorPaymentInterfaceLine, visitor As EntitiesChildIterator)
    End Sub

    ''' <summary>
    ''' Empty. Remissions visited from a debtor add no further calls here.
    ''' </summary>
    Public Shared Sub TraversetblDebtorRemission(entity As tblDebtorRemission, visitor As EntitiesChildIterator)
    End Sub

    ''' <summary>
    ''' Empty, and tblDebtorsLetter does not appear in any collection traversed in this part of the
    ''' class.
    ''' </summary>
    Public Shared Sub TraversetblDebtorsLetter(entity As tblDebtorsLetter, visitor As EntitiesChildIterator)
    End Sub

    ''' <summary>
    ''' Walks 23 department collections in the order written, with the same Nothing and empty rules
    ''' as the debtor walk. Several child types here (journal lines, tuition credits, resource and
    ''' subscription applications, billing adjustments) are also reached from tblDebtor.
    ''' </summary>
    Public Shared Sub TraversetblDepartment(entity As tblDepartment, visitor As EntitiesChildIterator)
        If entity.tblCashPaids IsNot Nothing Then
            For Each childEntity As tblCashPaid In entity.tblCashPaids
                visitor.Visit(childEntity)
            Next
        End If
        If entity.tblCheques IsNot Nothing Then
            For Each childEntity As tblCheque In entity.tblCheques
                visitor.Visit(childEntity)
            Next
        End If
        If entity.tblCLCreditLines IsNot Nothing Then
            For Each childEntity As tblCLCreditLine In entity.tblCLCreditLines
                visitor.Visit(childEntity)
            Next
        End If
        If entity.tblCLInvoiceLines IsNot Nothing Then
            For Each childEntity As tblCLInvoiceLine In entity.tblCLInvoiceLines
                visitor.Visit(childEntity)
            Next
        End If
        If entity.tblCreditTransfers IsNot Nothing Then
            For Each childEntity As tblCreditTransfer In entity.tblCreditTransfers
                visitor.Visit(childEntity)
            Next
        End If
        If entity.tblDLCreditLines IsNot Nothing Then
            For Each childEntity As tblDLCreditLine In entity.tblDLCreditLines
                visitor.Visit(childEntity)
            Next
        End If
        ' tblDLCreditLineSubmission is also reached through tblDLCreditSubmission, so a descending
        ' visitor can meet it twice.
        If entity.tblDLCreditLineSubmissions IsNot Nothing Then
            For Each childEntity As tblDLCreditLineSubmission In entity.tblDLCreditLineSubmissions
                visitor.Visit(childEntity)
            Next
        End If
        If entity.tblInternalBillingLines IsNot Nothing Then
            For Each childEntity As tblInternalBillingLine In entity.tblInternalBillingLines
                visitor.Visit(childEntity)
            Next
        End If
        If entity.tblJournalLines IsNot Nothing Then
            For Each childEntity As tblJournalLine In entity.tblJournalLines
                visitor.Visit(childEntity)
            Next
        End If
        If entity.tblOpportunities IsNot Nothing Then
            For Each childEntity As tblOpportunity In entity.tblOpportunities
                visitor.Visit(childEntity)
            Next
        End If
        If entity.tblParameterAccountings IsNot Nothing Then
            For Each childEntity As tblParameterAccounting In entity.tblParameterAccountings
                visitor.Visit(childEntity)
            Next
        End If
        If entity.tblPupilTuitionCredits IsNot Nothing Then
            For Each childEntity As tblPupilTuitionCredit In entity.tblPupilTuitionCredits
                visitor.Visit(childEntity)
            Next
        End If
        If entity.tblResourceApplications IsNot Nothing Then
            For Each childEntity As tblResourceApplication In entity.tblResourceApplications
                visitor.Visit(childEntity)
            Next
        End If
        If entity.tblResourceGroups IsNot Nothing Then
            For Each childEntity As tblResourceGroup In entity.tblResourceGroups
                visitor.Visit(childEntity)
            Next
        End If
        If entity.tblSubscriptions IsNot Nothing Then
            For Each childEntity As tblSubscription In entity.tblSubscriptions
                visitor.Visit(childEntity)
            Next
        End If
        If entity.tblSubscriptionApplications IsNot Nothing Then
            For Each childEntity As tblSubscriptionApplication In entity.tblSubscriptionApplications
                visitor.Visit(childEntity)
            Next
        End If
        ' Centres, groups, schools, finance parameters and teachers come after subscription
        ' applications, so they are visited late in the department walk.
        If entity.tblCentres IsNot Nothing Then
            For Each childEntity As tblCentre In entity.tblCentres
                visitor.Visit(childEntity)
            Next
        End If
        If entity.tblGroups IsNot Nothing Then
            For Each childEntity As tblGroup In entity.tblGroups
                visitor.Visit(childEntity)
            Next
        End If
        If entity.tblSchools IsNot Nothing Then
            For Each childEntity As tblSchool In entity.tblSchools
                visitor.Visit(childEntity)
            Next
        End If
        If entity.tblParameterFinances IsNot Nothing Then
            For Each childEntity As tblParameterFinance In entity.tblParameterFinances
                visitor.Visit(childEntity)
            Next
        End If
        If entity.tblTeachers IsNot Nothing Then
            For Each childEntity As tblTeacher In entity.tblTeachers
                visitor.Visit(childEntity)
            Next
        End If
        ' These adjustments are also visited from tblDebtor. One adjustment linked to both a
        ' debtor and a department can therefore reach Visit from both parents.
        If entity.tblDebtorBillingAdjustments IsNot Nothing Then
            For Each childEntity As tblDebtorBillingAdjustment In entity.tblDebtorBillingAdjustments
                visitor.Visit(childEntity)
            Next
        End If
        ' tblDLInvoiceLine is the last department collection. An exception in Visit on an earlier
        ' collection means this one is never reached.
        If entity.tblDLInvoiceLines IsNot Nothing Then
            For Each childEntity As tblDLInvoiceLine In entity.tblDLInvoiceLines
                visitor.Visit(childEntity)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Passes each activity of a diary to Visit. Deeper entities such as pupils and teachers are
    ''' reached only through TraversetblDiaryActivity, if the visitor calls it.
    ''' </summary>
    Public Shared Sub TraversetblDiary(entity As tblDiary, visitor As EntitiesChildIterator)
        If entity.tblDiaryActivities IsNot Nothing Then
            For Each childEntity As tblDiaryActivity In entity.tblDiaryActivities
                visitor.Visit(childEntity)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Pupils are visited before teachers. The same pupil type is also a direct debtor child.
    ''' </summary>
    Public Shared Sub TraversetblDiaryActivity(entity As tblDiaryActivity, visitor As EntitiesChildIterator)
        If entity.tblDiaryPupils IsNot Nothing Then
            For Each childEntity As tblDiaryPupil In entity.tblDiaryPupils
                visitor.Visit(childEntity)
            Next
        End If
        If entity.tblDiaryTeachers IsNot Nothing Then
            For Each childEntity As tblDiaryTeacher In entity.tblDiaryTeachers
                visitor.Visit(childEntity)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Diaries come before event activities. If Visit recurses, a chain such as event, diary,
    ''' activity, pupil is three levels below the event.
    ''' </summary>
    Public Shared Sub TraversetblDiaryEvent(entity As tblDiaryEvent, visitor As EntitiesChildIterator)
        If entity.tblDiaries IsNot Nothing Then
            For Each childEntity As tblDiary In entity.tblDiaries
                visitor.Visit(childEntity)
            Next
        End If
        If entity.tblDiaryEventActivities IsNot Nothing Then
            For Each childEntity As tblDiaryEventActivity In entity.tblDiaryEventActivities
                visitor.Visit(childEntity)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Empty. Event activities end their branch of the walk.
    ''' </summary>
    Public Shared Sub TraversetblDiaryEventActivity(entity As tblDiaryEventActivity, visitor As EntitiesChildIterator)
    End Sub

    ''' <summary>
    ''' Empty. Diary pupils are leaves here whether reached from a debtor or from an activity.
    ''' </summary>
    Public Shared Sub TraversetblDiaryPupil(entity As tblDiaryPupil, visitor As EntitiesChildIterator)
    End Sub

    ''' <summary>
    ''' Empty, so teachers visited from a diary activity produce no further calls.
    ''' </summary>
    Public Shared Sub TraversetblDiaryTeacher(entity As tblDiaryTeacher, visitor As EntitiesChildIterator)
    End Sub

    ''' <summary>
    ''' Visits each break of a teacher activity. Teacher activities themselves are reached from
    ''' tblDiaryVenue.
    ''' </summary>
    Public Shared Sub TraversetblDiaryTeacherActivity(entity As tblDiaryTeacherActivity, visitor As EntitiesChildIterator)
        If entity.tblDiaryTeacherActivityBreaks IsNot Nothing Then
            For Each childEntity As tblDiaryTeacherActivityBreak In entity.tblDiaryTeacherActivityBreaks
                visitor.Visit(childEntity)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Empty. Breaks end this branch.
    ''' </summary>
    Public Shared Sub TraversetblDiaryTeacherActivityBreak(entity As tblDiaryTeacherActivityBreak, visitor As EntitiesChildIterator)
    End Sub

    ''' <summary>
    ''' Empty. Users reached from a venue add no calls.
    ''' </summary>
    Public Shared Sub TraversetblDiaryUser(entity As tblDiaryUser, visitor As EntitiesChildIterator)
    End Sub

    ''' <summary>
    ''' Visits three venue collections in the order teacher activities, users, then attendances.
    ''' Teacher activities can lead on to their breaks through TraversetblDiaryTeacherActivity.
    ''' </summary>
    Public Shared Sub TraversetblDiaryVenue(entity As tblDiaryVenue, visitor As EntitiesChildIterator)
        If entity.tblDiaryTeacherActivities IsNot Nothing Then
            For Each childEntity As tblDiaryTeacherActivity In entity.tblDiaryTeacherActivities
                visitor.Visit(childEntity)
            Next
        End If
        If entity.tblDiaryUsers IsNot Nothing Then
            For Each childEntity As tblDiaryUser In entity.tblDiaryUsers
                visitor.Visit(childEntity)
            Next
        End If
        If entity.tblPupilAttendances IsNot Nothing Then
            For Each childEntity As tblPupilAttendance In entity.tblPupilAttendances
                visitor.Visit(childEntity)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Lines are visited before submissions. Both types are also direct department or debtor
    ''' children, so a descending visitor may reach them by more than one parent.
    ''' </summary>
    Public Shared Sub TraversetblDLCredit(entity As tblDLCredit, visitor As EntitiesChildIterator)
        If entity.tblDLCreditLines IsNot Nothing Then
            For Each childEntity As tblDLCreditLine In entity.tblDLCreditLines
                visitor.Visit(childEntity)
            Next
        End If
        If entity.tblDLCreditSubmissions IsNot Nothing Then
            For Each childEntity As tblDLCreditSubmission In entity.tblDLCreditSubmissions
                visitor.Visit(childEntity)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Empty. Credit lines are leaves here.
    ''' </summary>
    Public Shared Sub TraversetblDLCreditLine(entity As tblDLCreditLine, visitor As EntitiesChildIterator)
    End Sub

    ''' <summary>
    ''' Empty. Line submissions end the chain of credit to submission to line submission.
    ''' </summary>
    Public Shared Sub TraversetblDLCreditLineSubmission(entity As tblDLCreditLineSubmission, visitor As EntitiesChildIterator)
    End Sub

    ''' <summary>
    ''' Visits the line submissions of one credit submission. This is the middle step between
    ''' TraversetblDLCredit and the empty line-submission method.
    ''' </summary>
    Public Shared Sub TraversetblDLCreditSubmission(entity As tblDLCreditSubmission, visitor As EntitiesChildIterator)
        If entity.tblDLCreditLineSubmissions IsNot Nothing Then
            For Each childEntity As tblDLCreditLineSubmission In entity.tblDLCreditLineSubmissions
                visitor.Visit(childEntity)
            Next
        End If
    End Sub

End Class
End Namespace
