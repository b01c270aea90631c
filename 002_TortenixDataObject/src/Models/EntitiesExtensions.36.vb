' Walks one level down an entity graph. Each Traverse method takes a parent entity and passes
' every item in each of its child collections to the visitor's Visit method. Each collection is
' checked for Nothing first, so an absent collection is skipped and an empty one produces no
' calls. The methods never call each other or recurse. Any deeper walk depends on what Visit does
' with each child, so these methods and the visitor form the walk together. Methods whose bodies
' are empty never call the visitor, so a walk that reaches those entity types stops there.
Imports System.ComponentModel.DataAnnotations
Imports System.Data.Entity
Imports Tortenix.DataObject.Interfaces
Imports Tortenix.Framework
Imports System.Data.Objects.SqlClient
Imports Tortenix.Manager
Imports System.ComponentModel.DataAnnotations.Schema

Namespace Models
Partial Public Class EntitiesExtensions

    ''' <summary>
    ''' Visits hire/loan requirements before resources, and within each collection items come in
    ''' that collection's own enumeration order. A Nothing entity throws at the first property
    ''' access. A Nothing visitor fails only once there is a child to visit, so with no children it
    ''' goes unnoticed.
    ''' </summary>
    Public Shared Sub TraversetblResourceType(ByVal entity As tblResourceType, ByVal visitor As EntitiesChildIterator)

        ' For Each would throw on a Nothing collection, so the guard is needed. A collection that
        ' exists but is empty skips the loop and makes no Visit calls.
        If entity.tblResourceHireLoanRequirements IsNot Nothing Then
            For Each item As tblResourceHireLoanRequirement In entity.tblResourceHireLoanRequirements
                ' The loop variable is declared with the child's type, so the compiler binds this
                ' call to the Visit overload that takes that type, if several exist. The runtime
                ' type of the object does not choose the overload.
                visitor.Visit(item)
            Next
        End If
        If entity.tblResources IsNot Nothing Then
            For Each item As tblResource In entity.tblResources
                visitor.Visit(item)
            Next
        End If
    End Sub
    ''' <summary>
    ''' The body is empty, so the visitor is never called from here and nothing below a returned
    ''' receipt is reached through this method.
    ''' </summary>
    Public Shared Sub TraversetblReturnedReceipt(ByVal entity As tblReturnedReceipt, ByVal visitor As EntitiesChildIterator)

    End Sub
    ''' <summary>
    ''' Venues are visited before contract line details. For example, a schedule with three venues
    ''' and Nothing for line details yields exactly three Visit calls, all with tblDiaryVenue items.
    ''' </summary>
    Public Shared Sub TraversetblSchedule(ByVal entity As tblSchedule, ByVal visitor As EntitiesChildIterator)

        If entity.tblDiaryVenues IsNot Nothing Then
            For Each item As tblDiaryVenue In entity.tblDiaryVenues
                visitor.Visit(item)
            Next
        End If
        ' This guard is separate from the venue block, so a Nothing venue collection does not stop
        ' the line details from being visited.
        If entity.tblTeacherContractLineDetails IsNot Nothing Then
            For Each item As tblTeacherContractLineDetail In entity.tblTeacherContractLineDetails
                visitor.Visit(item)
            Next
        End If
    End Sub
    ''' <summary>
    ''' Walks thirteen collections, each guarded on its own and taken in the written order.
    ''' Reordering these blocks changes the order in which the visitor sees a school's children.
    ''' </summary>
    Public Shared Sub TraversetblSchool(ByVal entity As tblSchool, ByVal visitor As EntitiesChildIterator)

        If entity.tblGovCompositions IsNot Nothing Then
            For Each item As tblGovComposition In entity.tblGovCompositions
                visitor.Visit(item)
            Next
        End If
        If entity.tblGovMeetings IsNot Nothing Then
            For Each item As tblGovMeeting In entity.tblGovMeetings
                visitor.Visit(item)
            Next
        End If
        If entity.tblPupilSchools IsNot Nothing Then
            For Each item As tblPupilSchool In entity.tblPupilSchools
                visitor.Visit(item)
            Next
        End If
        If entity.tblSchoolBillings IsNot Nothing Then
            For Each item As tblSchoolBilling In entity.tblSchoolBillings
                visitor.Visit(item)
            Next
        End If
        If entity.tblGovAppointments IsNot Nothing Then
            For Each item As tblGovAppointment In entity.tblGovAppointments
                visitor.Visit(item)
            Next
        End If
        If entity.tblEventGroupBookings IsNot Nothing Then
            For Each item As tblEventGroupBooking In entity.tblEventGroupBookings
                visitor.Visit(item)
            Next
        End If
        ' Applications reach a school through two collections. An application that appears in both
        ' is passed to Visit once from each, so Visit receives it twice.
        If entity.tblGovApplicationBySchoolID IsNot Nothing Then
            For Each item As tblGovApplication In entity.tblGovApplicationBySchoolID
                visitor.Visit(item)
            Next
        End If
        ' This collection has the same item type as the block above but is walked separately and
        ' never merged with it. Its order relative to that block is fixed by its position here.
        If entity.tblGovApplicationByReferredToSchoolID IsNot Nothing Then
            For Each item As tblGovApplication In entity.tblGovApplicationByReferredToSchoolID
                visitor.Visit(item)
            Next
        End If
        If entity.tblOfstedInspections IsNot Nothing Then
            For Each item As tblOfstedInspection In entity.tblOfstedInspections
                visitor.Visit(item)
            Next
        End If
        If entity.tblCommittees IsNot Nothing Then
            For Each item As tblCommittee In entity.tblCommittees
                visitor.Visit(item)
            Next
        End If
        If entity.tblGovPosCompositions IsNot Nothing Then
            For Each item As tblGovPosComposition In entity.tblGovPosCompositions
                visitor.Visit(item)
            Next
        End If
        If entity.tblOnlineApplicationLines IsNot Nothing Then
            For Each item As tblOnlineApplicationLine In entity.tblOnlineApplicationLines
                visitor.Visit(item)
            Next
        End If
        If entity.tblDLInvoiceLines IsNot Nothing Then
            For Each item As tblDLInvoiceLine In entity.tblDLInvoiceLines
                visitor.Visit(item)
            Next
        End If
    End Sub
    ''' <summary>
    ''' Schools list billings among their children, but this body is empty. A walk reaches a billing
    ''' and goes no further below it through this method.
    ''' </summary>
    Public Shared Sub TraversetblSchoolBilling(ByVal entity As tblSchoolBilling, ByVal visitor As EntitiesChildIterator)

    End Sub
    ''' <summary>
    ''' Schools are visited first, then applications. Example: two schools and Nothing for
    ''' applications give two Visit calls, both with tblSchool items, and the second block is
    ''' skipped.
    ''' </summary>
    Public Shared Sub TraversetblSchoolType(ByVal entity As tblSchoolType, ByVal visitor As EntitiesChildIterator)

        If entity.tblSchools IsNot Nothing Then
            For Each item As tblSchool In entity.tblSchools
                visitor.Visit(item)
            Next
        End If
        If entity.tblGovApplications IsNot Nothing Then
            For Each item As tblGovApplication In entity.tblGovApplications
                visitor.Visit(item)
            Next
        End If
    End Sub
    ''' <summary>
    ''' The body is empty, so no child of a share is ever passed to the visitor.
    ''' </summary>
    Public Shared Sub TraversetblShare(ByVal entity As tblShare, ByVal visitor As EntitiesChildIterator)

    End Sub
    ''' <summary>
    ''' Only replies are walked. TraversetblSMSReply below is empty, so from a log this pair of
    ''' methods reaches at most one level down.
    ''' </summary>
    Public Shared Sub TraversetblSMSLog(ByVal entity As tblSMSLog, ByVal visitor As EntitiesChildIterator)

        If entity.tblSMSReplies IsNot Nothing Then
            For Each item As tblSMSReply In entity.tblSMSReplies
                visitor.Visit(item)
            Next
        End If
    End Sub
    ''' <summary>
    ''' The body is empty, so a reply is a leaf as far as these methods go.
    ''' </summary>
    Public Shared Sub TraversetblSMSReply(ByVal entity As tblSMSReply, ByVal visitor As EntitiesChildIterator)

    End Sub
    ''' <summary>
    ''' Visits three groups in order: group member billing periods, subscription applications, then
    ''' subscription member billing periods. Each group is guarded independently.
    ''' </summary>
    Public Shared Sub TraversetblSponsor(ByVal entity As tblSponsor, ByVal visitor As EntitiesChildIterator)

        If entity.tblGroupMemberBillingPeriods IsNot Nothing Then
            For Each item As tblGroupMemberBillingPeriod In entity.tblGroupMemberBillingPeriods
                visitor.Visit(item)
            Next
        End If
        If entity.tblSubscriptionApplications IsNot Nothing Then
            For Each item As tblSubscriptionApplication In entity.tblSubscriptionApplications
                visitor.Visit(item)
            Next
        End If
        If entity.tblSubscriptionMemberBillingPeriods IsNot Nothing Then
            For Each item As tblSubscriptionMemberBillingPeriod In entity.tblSubscriptionMemberBillingPeriods
                visitor.Visit(item)
            Next
        End If
    End Sub
    ''' <summary>
    ''' Walks nine collections in the order written. Child types that also hang off other parents,
    ''' such as pupil applications under teachers and subsidies, are reached from each parent
    ''' independently.
    ''' </summary>
    Public Shared Sub TraversetblSubject(ByVal entity As tblSubject, ByVal visitor As EntitiesChildIterator)

        If entity.tblActivities IsNot Nothing Then
            For Each item As tblActivity In entity.tblActivities
                visitor.Visit(item)
            Next
        End If
        If entity.tblDiaryPupils IsNot Nothing Then
            For Each item As tblDiaryPupil In entity.tblDiaryPupils
                visitor.Visit(item)
            Next
        End If
        If entity.tblGroupMembers IsNot Nothing Then
            For Each item As tblGroupMember In entity.tblGroupMembers
                visitor.Visit(item)
            Next
        End If
        If entity.tblGroupWaitingLists IsNot Nothing Then
            For Each item As tblGroupWaitingList In entity.tblGroupWaitingLists
                visitor.Visit(item)
            Next
        End If
        If entity.tblLiveProspectusActivities IsNot Nothing Then
            For Each item As tblLiveProspectusActivity In entity.tblLiveProspectusActivities
                visitor.Visit(item)
            Next
        End If
        If entity.tblPupilApplications IsNot Nothing Then
            For Each item As tblPupilApplication In entity.tblPupilApplications
                visitor.Visit(item)
            Next
        End If
        If entity.tblPupilProvisions IsNot Nothing Then
            For Each item As tblPupilProvision In entity.tblPupilProvisions
                visitor.Visit(item)
            Next
        End If
        If entity.tblPupilWaitingLists IsNot Nothing Then
            For Each item As tblPupilWaitingList In entity.tblPupilWaitingLists
                visitor.Visit(item)
            Next
        End If
        If entity.tblOnlineApplicationLines IsNot Nothing Then
            For Each item As tblOnlineApplicationLine In entity.tblOnlineApplicationLines
                visitor.Visit(item)
            Next
        End If
    End Sub
    ''' <summary>
    ''' Applications are visited before members. TraversetblSubscriptionMember also walks
    ''' applications, so an application linked to both a subscription and one of its members can
    ''' reach Visit along two paths.
    ''' </summary>
    Public Shared Sub TraversetblSubscription(ByVal entity As tblSubscription, ByVal visitor As EntitiesChildIterator)

        If entity.tblSubscriptionApplications IsNot Nothing Then
            For Each item As tblSubscriptionApplication In entity.tblSubscriptionApplications
                visitor.Visit(item)
            Next
        End If
        If entity.tblSubscriptionMembers IsNot Nothing Then
            For Each item As tblSubscriptionMember In entity.tblSubscriptionMembers
                visitor.Visit(item)
            Next
        End If
    End Sub
    ''' <summary>
    ''' The body is empty, so applications are leaves here whichever parent they were reached from.
    ''' </summary>
    Public Shared Sub TraversetblSubscriptionApplication(ByVal entity As tblSubscriptionApplication, ByVal visitor As EntitiesChildIterator)

    End Sub
    ''' <summary>
    ''' Applications come before billing periods. A member whose collections are both Nothing makes
    ''' no Visit calls and returns at once.
    ''' </summary>
    Public Shared Sub TraversetblSubscriptionMember(ByVal entity As tblSubscriptionMember, ByVal visitor As EntitiesChildIterator)

        If entity.tblSubscriptionApplications IsNot Nothing Then
            For Each item As tblSubscriptionApplication In entity.tblSubscriptionApplications
                visitor.Visit(item)
            Next
        End If
        If entity.tblSubscriptionMemberBillingPeriods IsNot Nothing Then
            For Each item As tblSubscriptionMemberBillingPeriod In entity.tblSubscriptionMemberBillingPeriods
                visitor.Visit(item)
            Next
        End If
    End Sub
    ''' <summary>
    ''' The body is empty, so a billing period reached from a sponsor or a member ends the descent.
    ''' </summary>
    Public Shared Sub TraversetblSubscriptionMemberBillingPeriod(ByVal entity As tblSubscriptionMemberBillingPeriod, ByVal visitor As EntitiesChildIterator)

    End Sub
    ''' <summary>
    ''' Walks six collections in the written order, ending with pupil billing periods. Each block is
    ''' skipped on its own when its collection is Nothing.
    ''' </summary>
    Public Shared Sub TraversetblSubsidy(ByVal entity As tblSubsidy, ByVal visitor As EntitiesChildIterator)

        If entity.tblDiaryPupils IsNot Nothing Then
            For Each item As tblDiaryPupil In entity.tblDiaryPupils
                visitor.Visit(item)
            Next
        End If
        If entity.tblPupilApplications IsNot Nothing Then
            For Each item As tblPupilApplication In entity.tblPupilApplications
                visitor.Visit(item)
            Next
        End If
        If entity.tblPupilTuitions IsNot Nothing Then
            For Each item As tblPupilTuition In entity.tblPupilTuitions
                visitor.Visit(item)
            Next
        End If
        If entity.tblResourceApplications IsNot Nothing Then
            For Each item As tblResourceApplication In entity.tblResourceApplications
                visitor.Visit(item)
            Next
        End If
        If entity.tblPupilWaitingLists IsNot Nothing Then
            For Each item As tblPupilWaitingList In entity.tblPupilWaitingLists
                visitor.Visit(item)
            Next
        End If
        If entity.tblPupilBillingPeriods IsNot Nothing Then
            For Each item As tblPupilBillingPeriod In entity.tblPupilBillingPeriods
                visitor.Visit(item)
            Next
        End If
    End Sub
    ''' <summary>
    ''' Only invoices are walked for a summons. The method makes one Visit call per invoice, or none
    ''' if the collection is Nothing or empty.
    ''' </summary>
    Public Shared Sub TraversetblSummon(ByVal entity As tblSummon, ByVal visitor As EntitiesChildIterator)

        If entity.tblDLInvoices IsNot Nothing Then
            For Each item As tblDLInvoice In entity.tblDLInvoices
                visitor.Visit(item)
            Next
        End If
    End Sub
    ''' <summary>
    ''' Walks five diary collections in order: activities, teachers, teacher activities, users, then
    ''' venues. Diary venues are also reached from schedules, so the same kind of child can arrive
    ''' through either parent.
    ''' </summary>
    Public Shared Sub TraversetblTaskResult(ByVal entity As tblTaskResult, ByVal visitor As EntitiesChildIterator)

        If entity.tblDiaryActivities IsNot Nothing Then
            For Each item As tblDiaryActivity In entity.tblDiaryActivities
                visitor.Visit(item)
            Next
        End If
        If entity.tblDiaryTeachers IsNot Nothing Then
            For Each item As tblDiaryTeacher In entity.tblDiaryTeachers
                visitor.Visit(item)
            Next
        End If
        If entity.tblDiaryTeacherActivities IsNot Nothing Then
            For Each item As tblDiaryTeacherActivity In entity.tblDiaryTeacherActivities
                visitor.Visit(item)
            Next
        End If
        If entity.tblDiaryUsers IsNot Nothing Then
            For Each item As tblDiaryUser In entity.tblDiaryUsers
                visitor.Visit(item)
            Next
        End If
        If entity.tblDiaryVenues IsNot Nothing Then
            For Each item As tblDiaryVenue In entity.tblDiaryVenues
                visitor.Visit(item)
            Next
        End If
    End Sub
    ''' <summary>
    ''' Walks eighteen collections in the order written, the most of any method here. Each block is
    ''' guarded separately, so any mix of Nothing and filled collections is handled without
    ''' throwing.
    ''' </summary>
    Public Shared Sub TraversetblTeacher(ByVal entity As tblTeacher, ByVal visitor As EntitiesChildIterator)

        If entity.tblEventScheduleTeachers IsNot Nothing Then
            For Each item As tblEventScheduleTeacher In entity.tblEventScheduleTeachers
                visitor.Visit(item)
            Next
        End If
        If entity.tblExams IsNot Nothing Then
            For Each item As tblExam In entity.tblExams
                visitor.Visit(item)
            Next
        End If
        If entity.tblGroups IsNot Nothing Then
            For Each item As tblGroup In entity.tblGroups
                visitor.Visit(item)
            Next
        End If
        If entity.tblOnlineTuitionLines IsNot Nothing Then
            For Each item As tblOnlineTuitionLine In entity.tblOnlineTuitionLines
                visitor.Visit(item)
            Next
        End If
        If entity.tblProspectus IsNot Nothing Then
            ' The name tblProspectu is used as declared. Its items come from the tblProspectus
            ' collection and are visited like any other child.
            For Each item As tblProspectu In entity.tblProspectus
                visitor.Visit(item)
            Next
        End If
        If entity.tblPupilApplications IsNot Nothing Then
            For Each item As tblPupilApplication In entity.tblPupilApplications
                visitor.Visit(item)
            Next
        End If
        If entity.tblPupilProvisions IsNot Nothing Then
            For Each item As tblPupilProvision In entity.tblPupilProvisions
                visitor.Visit(item)
            Next
        End If
        If entity.tblResourceHireLoans IsNot Nothing Then
            For Each item As tblResourceHireLoan In entity.tblResourceHireLoans
                visitor.Visit(item)
            Next
        End If
        ' tblTeacher1 holds tblTeacher items, so this block passes teachers of the same type to
        ' Visit. A visitor that calls TraversetblTeacher on each one meets this block again one
        ' level lower.
        If entity.tblTeacher1 IsNot Nothing Then
            For Each item As tblTeacher In entity.tblTeacher1
                visitor.Visit(item)
            Next
        End If
        If entity.tblTeacherActivities IsNot Nothing Then
            For Each item As tblTeacherActivity In entity.tblTeacherActivities
                visitor.Visit(item)
            Next
        End If
        If entity.tblTeacherContractLineDetails IsNot Nothing Then
            For Each item As tblTeacherContractLineDetail In entity.tblTeacherContractLineDetails
                visitor.Visit(item)
            Next
        End If
        If entity.tblTeacherFTEs IsNot Nothing Then
            For Each item As tblTeacherFTE In entity.tblTeacherFTEs
                visitor.Visit(item)
            Next
        End If
        If entity.tblTeacherPayments IsNot Nothing Then
            For Each item As tblTeacherPayment In entity.tblTeacherPayments
                visitor.Visit(item)
            Next
        End If
        If entity.tblTeacherPayScales IsNot Nothing Then
            For Each item As tblTeacherPayScale In entity.tblTeacherPayScales
                visitor.Visit(item)
            Next
        End If
        If entity.tblTeacherQualifications IsNot Nothing Then
            For Each item As tblTeacherQualification In entity.tblTeacherQualifications
                visitor.Visit(item)
            Next
        End If
        If entity.tblGroupWaitingLists IsNot Nothing Then
            For Each item As tblGroupWaitingList In entity.tblGroupWaitingLists
                visitor.Visit(item)
            Next
        End If
        If entity.tblPupilWaitingLists IsNot Nothing Then
            For Each item As tblPupilWaitingList In entity.tblPupilWaitingLists
                visitor.Visit(item)
            Next
        End If
        If entity.tblTeacherPayClaims IsNot Nothing Then
            For Each item As tblTeacherPayClaim In entity.tblTeacherPayClaims
                visitor.Visit(item)
            Next
        End If
    End Sub
    ''' <summary>
    ''' The body is empty, so teacher activities reached from a teacher go no deeper through this
    ''' method.
    ''' </summary>
    Public Shared Sub TraversetblTeacherActivity(ByVal entity As tblTeacherActivity, ByVal visitor As EntitiesChildIterator)

    End Sub
    ''' <summary>
    ''' Visits contract years, then year allowances, then teachers. Teachers reached here are walked
    ''' further only if the visitor calls TraversetblTeacher for them.
    ''' </summary>
    Public Shared Sub TraversetblTeacherContract(ByVal entity As tblTeacherContract, ByVal visitor As EntitiesChildIterator)

        If entity.tblTeacherContractYears IsNot Nothing Then
            For Each item As tblTeacherContractYear In entity.tblTeacherContractYears
                visitor.Visit(item)
            Next
        End If
        If entity.tblTeacherContractYearAllowances IsNot Nothing Then
            For Each item As tblTeacherContractYearAllowance In entity.tblTeacherContractYearAllowances
                visitor.Visit(item)
            Next
        End If
        If entity.tblTeachers IsNot Nothing Then
            For Each item As tblTeacher In entity.tblTeachers
                visitor.Visit(item)
            Next
        End If
    End Sub
    ''' <summary>
    ''' Visits diary teacher activities, then diary users. Line details are themselves reached from
    ''' schedules and teachers, so these children can be reached along several routes.
    ''' </summary>
    Public Shared Sub TraversetblTeacherContractLineDetail(ByVal entity As tblTeacherContractLineDetail, ByVal visitor As EntitiesChildIterator)

        If entity.tblDiaryTeacherActivities IsNot Nothing Then
            For Each item As tblDiaryTeacherActivity In entity.tblDiaryTeacherActivities
                visitor.Visit(item)
            Next
        End If
        If entity.tblDiaryUsers IsNot Nothing Then
            For Each item As tblDiaryUser In entity.tblDiaryUsers
                visitor.Visit(item)
            Next
        End If
    End Sub
    ''' <summary>
    ''' The body is empty, and so are the contract year allowance, FTE, pay claim, payment, pay
    ''' scale and qualification methods that follow, so every child of a teacher or contract of
    ''' these types ends the descent.
    ''' </summary>
    Public Shared Sub TraversetblTeacherContractYear(ByVal entity As tblTeacherContractYear, ByVal visitor As EntitiesChildIterator)

    End Sub
    Public Shared Sub TraversetblTeacherContractYearAllowance(ByVal entity As tblTeacherContractYearAllowance, ByVal visitor As EntitiesChildIterator)

    End Sub
    Public Shared Sub TraversetblTeacherFTE(ByVal entity As tblTeacherFTE, ByVal visitor As EntitiesChildIterator)

    End Sub
    Public Shared Sub TraversetblTeacherPayClaim(ByVal entity As tblTeacherPayClaim, ByVal visitor As EntitiesChildIterator)

    End Sub
    Public Shared Sub TraversetblTeacherPayment(ByVal entity As tblTeacherPayment, ByVal visitor As EntitiesChildIterator)

    End Sub
    Public Shared Sub TraversetblTeacherPayScale(ByVal entity As tblTeacherPayScale, ByVal visitor As EntitiesChildIterator)

    End Sub
    Public Shared Sub TraversetblTeacherQualification(ByVal entity As tblTeacherQualification, ByVal visitor As EntitiesChildIterator)

    End Sub
    ''' <summary>
    ''' Only debtors letters are walked for a transaction type. Example: a type with four letters
    ''' gives four Visit calls in the collection's order.
    ''' </summary>
    Public Shared Sub TraversetblTransType(ByVal entity As tblTransType, ByVal visitor As EntitiesChildIterator)

        If entity.tblDebtorsLetters IsNot Nothing Then
            For Each item As tblDebtorsLetter In entity.tblDebtorsLetters
                visitor.Visit(item)
            Next
        End If
    End Sub
    ''' <summary>
    ''' The body is empty, so an update log batch never causes a Visit call.
    ''' </summary>
    Public Shared Sub TraversetblUpdateLogBatch(ByVal entity As tblUpdateLogBatch, ByVal visitor As EntitiesChildIterator)

    End Sub

End Class
End Namespace
