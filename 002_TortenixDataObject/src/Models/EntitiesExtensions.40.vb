' Hands an entity's related objects to a visitor, with one shared Traverse method per entity type.
' Each method takes an entity and an EntitiesParentIterator and tests the entity's reference
' properties one at a time in a fixed order. It calls visitor.Visit with each property that is not
' Nothing, and reads or writes no other state. Methods whose type has no such properties,
' including every vw-prefixed type here, have empty bodies and return at once. A Nothing entity
' fails at the first property read, and a Nothing visitor fails once any property is set.
Imports System.Linq.Expressions

Namespace Models

Partial Public Class EntitiesExtensions


    ''' <summary>
    ''' Checks five properties in source order and passes each one that is not Nothing to
    ''' visitor.Visit. For example, with only tblLedgerCode and tblSchool set, Visit runs twice:
    ''' first with the ledger code, then with the school. Each check reads from entity, so passing
    ''' Nothing as entity raises NullReferenceException at the first test.
    ''' </summary>
    Public Shared Sub TraversetblSchoolBilling(entity As tblSchoolBilling, visitor As EntitiesParentIterator)
        ' The Is Nothing guard skips an unset link, so Visit is never called with Nothing from
        ' this class.
        If Not entity.tblBillingPeriod Is Nothing Then
            visitor.Visit(entity.tblBillingPeriod)
        End If
        If Not entity.tblDLInvoice Is Nothing Then
            visitor.Visit(entity.tblDLInvoice)
        End If
        If Not entity.tblInternalBilling Is Nothing Then
            visitor.Visit(entity.tblInternalBilling)
        End If
        If Not entity.tblLedgerCode Is Nothing Then
            visitor.Visit(entity.tblLedgerCode)
        End If
        If Not entity.tblSchool Is Nothing Then
            visitor.Visit(entity.tblSchool)
        End If
    End Sub

    ''' <summary>
    ''' Has an empty body: neither parameter is read, so Nothing is accepted for both and nothing is
    ''' visited.
    ''' </summary>
    Public Shared Sub TraversetblSchoolType(entity As tblSchoolType, visitor As EntitiesParentIterator)
    End Sub

    ''' <summary>
    ''' Empty body; calling it has no effect.
    ''' </summary>
    Public Shared Sub TraversetblShare(entity As tblShare, visitor As EntitiesParentIterator)
    End Sub

    ''' <summary>
    ''' Visits the contact first, then the user. With tblContact set and tblUser Nothing, Visit is
    ''' called exactly once, with the contact.
    ''' </summary>
    Public Shared Sub TraversetblSMSLog(entity As tblSMSLog, visitor As EntitiesParentIterator)
        If Not entity.tblContact Is Nothing Then
            visitor.Visit(entity.tblContact)
        End If
        If Not entity.tblUser Is Nothing Then
            visitor.Visit(entity.tblUser)
        End If
    End Sub

    ''' <summary>
    ''' Passes only the parent log to Visit. The log's own contact and user are not examined here;
    ''' they are reached only if Visit goes on to traverse what it receives.
    ''' </summary>
    Public Shared Sub TraversetblSMSReply(entity As tblSMSReply, visitor As EntitiesParentIterator)
        If Not entity.tblSMSLog Is Nothing Then
            visitor.Visit(entity.tblSMSLog)
        End If
    End Sub

    ''' <summary>
    ''' Has a single check, so at most one Visit call.
    ''' </summary>
    Public Shared Sub TraversetblSponsor(entity As tblSponsor, visitor As EntitiesParentIterator)
        If Not entity.tblDebtor Is Nothing Then
            visitor.Visit(entity.tblDebtor)
        End If
    End Sub

    ''' <summary>
    ''' Empty body; both arguments are ignored.
    ''' </summary>
    Public Shared Sub TraversetblSubject(entity As tblSubject, visitor As EntitiesParentIterator)
    End Sub

    ''' <summary>
    ''' Checks four properties; tblActivityRate is tested last even though it is not in alphabetical
    ''' order, and visit order follows these lines.
    ''' </summary>
    Public Shared Sub TraversetblSubscription(entity As tblSubscription, visitor As EntitiesParentIterator)
        If Not entity.tblBillingType Is Nothing Then
            visitor.Visit(entity.tblBillingType)
        End If
        If Not entity.tblDepartment Is Nothing Then
            visitor.Visit(entity.tblDepartment)
        End If
        If Not entity.tblLedgerCode Is Nothing Then
            visitor.Visit(entity.tblLedgerCode)
        End If
        If Not entity.tblActivityRate Is Nothing Then
            visitor.Visit(entity.tblActivityRate)
        End If
    End Sub

    ''' <summary>
    ''' Has the longest chain here: fourteen independent checks, each making at most one Visit call,
    ''' so one entity yields between zero and fourteen calls. None of the checks stops the later
    ''' ones, and no result from Visit is read.
    ''' </summary>
    Public Shared Sub TraversetblSubscriptionApplication(entity As tblSubscriptionApplication, visitor As EntitiesParentIterator)
        If Not entity.tblBillingPeriod Is Nothing Then
            visitor.Visit(entity.tblBillingPeriod)
        End If
        If Not entity.tblDepartment Is Nothing Then
            visitor.Visit(entity.tblDepartment)
        End If
        ' The two invoice properties are tested separately. If both refer to the same object,
        ' Visit receives that object twice, because this method does not remove duplicates.
        If Not entity.tblDLInvoiceByInvoiceTransID Is Nothing Then
            visitor.Visit(entity.tblDLInvoiceByInvoiceTransID)
        End If
        If Not entity.tblDLInvoiceBySponsorInvoiceTransID Is Nothing Then
            visitor.Visit(entity.tblDLInvoiceBySponsorInvoiceTransID)
        End If
        If Not entity.tblFunding Is Nothing Then
            visitor.Visit(entity.tblFunding)
        End If
        If Not entity.tblLedgerCode Is Nothing Then
            visitor.Visit(entity.tblLedgerCode)
        End If
        If Not entity.tblSponsor Is Nothing Then
            visitor.Visit(entity.tblSponsor)
        End If
        ' Subscription and subscription member are both visited directly. A subscription reachable
        ' through the member is not followed here, so whether it is seen twice depends only on
        ' Visit.
        If Not entity.tblSubscription Is Nothing Then
            visitor.Visit(entity.tblSubscription)
        End If
        If Not entity.tblSubscriptionMember Is Nothing Then
            visitor.Visit(entity.tblSubscriptionMember)
        End If
        If Not entity.tblActivityRate Is Nothing Then
            visitor.Visit(entity.tblActivityRate)
        End If
        If Not entity.tblPupil Is Nothing Then
            visitor.Visit(entity.tblPupil)
        End If
        If Not entity.tblDebtor Is Nothing Then
            visitor.Visit(entity.tblDebtor)
        End If
        ' The two remission properties are handled like the invoice pair: each non-Nothing one
        ' gets its own Visit call, even when both refer to one object.
        If Not entity.tblRemissionByRemissionID Is Nothing Then
            visitor.Visit(entity.tblRemissionByRemissionID)
        End If
        If Not entity.tblRemissionByPayerRemissionID Is Nothing Then
            visitor.Visit(entity.tblRemissionByPayerRemissionID)
        End If
    End Sub

    ''' <summary>
    ''' Checks the leave reason, the subscription and the pupil in that order, making up to three
    ''' Visit calls.
    ''' </summary>
    Public Shared Sub TraversetblSubscriptionMember(entity As tblSubscriptionMember, visitor As EntitiesParentIterator)
        If Not entity.tblLeaveReason Is Nothing Then
            visitor.Visit(entity.tblLeaveReason)
        End If
        If Not entity.tblSubscription Is Nothing Then
            visitor.Visit(entity.tblSubscription)
        End If
        If Not entity.tblPupil Is Nothing Then
            visitor.Visit(entity.tblPupil)
        End If
    End Sub

    ''' <summary>
    ''' Makes ten checks that mirror the application method but use different property names, and
    ''' has no department, ledger code, subscription or pupil checks. With only tblSponsor and
    ''' tblDebtor set, Visit is called with the sponsor and then the debtor.
    ''' </summary>
    Public Shared Sub TraversetblSubscriptionMemberBillingPeriod(entity As tblSubscriptionMemberBillingPeriod, visitor As EntitiesParentIterator)
        If Not entity.tblBillingPeriod Is Nothing Then
            visitor.Visit(entity.tblBillingPeriod)
        End If
        If Not entity.tblDLInvoiceByInvoiceTransID Is Nothing Then
            visitor.Visit(entity.tblDLInvoiceByInvoiceTransID)
        End If
        If Not entity.tblDLInvoiceBySponsorInvoiceTransID Is Nothing Then
            visitor.Visit(entity.tblDLInvoiceBySponsorInvoiceTransID)
        End If
        If Not entity.tblFunding Is Nothing Then
            visitor.Visit(entity.tblFunding)
        End If
        If Not entity.tblSponsor Is Nothing Then
            visitor.Visit(entity.tblSponsor)
        End If
        If Not entity.tblSubscriptionMember Is Nothing Then
            visitor.Visit(entity.tblSubscriptionMember)
        End If
        If Not entity.tblActivityRate Is Nothing Then
            visitor.Visit(entity.tblActivityRate)
        End If
        If Not entity.tblDebtor Is Nothing Then
            visitor.Visit(entity.tblDebtor)
        End If
        ' The remission properties here end in ByRemission and ByPayerRemission rather than the
        ' ID-suffixed names used in the application method.
        If Not entity.tblRemissionByRemission Is Nothing Then
            visitor.Visit(entity.tblRemissionByRemission)
        End If
        If Not entity.tblRemissionByPayerRemission Is Nothing Then
            visitor.Visit(entity.tblRemissionByPayerRemission)
        End If
    End Sub

    ''' <summary>
    ''' Empty body; nothing is visited.
    ''' </summary>
    Public Shared Sub TraversetblSubsidy(entity As tblSubsidy, visitor As EntitiesParentIterator)
    End Sub

    ''' <summary>
    ''' Has one debtor check, like the sponsor method.
    ''' </summary>
    Public Shared Sub TraversetblSummon(entity As tblSummon, visitor As EntitiesParentIterator)
        If Not entity.tblDebtor Is Nothing Then
            visitor.Visit(entity.tblDebtor)
        End If
    End Sub

    ''' <summary>
    ''' Empty body.
    ''' </summary>
    Public Shared Sub TraversetblTaskResult(entity As tblTaskResult, visitor As EntitiesParentIterator)
    End Sub

    ''' <summary>
    ''' Checks six properties. tblTeacher2 is a separate property, tested and visited like the
    ''' others, fifth in order.
    ''' </summary>
    Public Shared Sub TraversetblTeacher(entity As tblTeacher, visitor As EntitiesParentIterator)
        If Not entity.tblArea Is Nothing Then
            visitor.Visit(entity.tblArea)
        End If
        If Not entity.tblContact Is Nothing Then
            visitor.Visit(entity.tblContact)
        End If
        If Not entity.tblDepartment Is Nothing Then
            visitor.Visit(entity.tblDepartment)
        End If
        If Not entity.tblFaculty Is Nothing Then
            visitor.Visit(entity.tblFaculty)
        End If
        ' Visiting tblTeacher2 does not call this method again by itself; any deeper walk depends
        ' on Visit.
        If Not entity.tblTeacher2 Is Nothing Then
            visitor.Visit(entity.tblTeacher2)
        End If
        If Not entity.tblTeacherContract Is Nothing Then
            visitor.Visit(entity.tblTeacherContract)
        End If
    End Sub

    ''' <summary>
    ''' Visits the activity, the from and to assessments, and then the teacher. When both assessment
    ''' properties are set, both are passed on even if they match.
    ''' </summary>
    Public Shared Sub TraversetblTeacherActivity(entity As tblTeacherActivity, visitor As EntitiesParentIterator)
        If Not entity.tblActivity Is Nothing Then
            visitor.Visit(entity.tblActivity)
        End If
        If Not entity.tblAssessmentByFromAssessment Is Nothing Then
            visitor.Visit(entity.tblAssessmentByFromAssessment)
        End If
        If Not entity.tblAssessmentByToAssessment Is Nothing Then
            visitor.Visit(entity.tblAssessmentByToAssessment)
        End If
        If Not entity.tblTeacher Is Nothing Then
            visitor.Visit(entity.tblTeacher)
        End If
    End Sub

    ''' <summary>
    ''' Empty body; a contract passed in yields no Visit calls.
    ''' </summary>
    Public Shared Sub TraversetblTeacherContract(entity As tblTeacherContract, visitor As EntitiesParentIterator)
    End Sub

    ''' <summary>
    ''' Checks schedule, teacher and pay scale in that order.
    ''' </summary>
    Public Shared Sub TraversetblTeacherContractLineDetail(entity As tblTeacherContractLineDetail, visitor As EntitiesParentIterator)
        If Not entity.tblSchedule Is Nothing Then
            visitor.Visit(entity.tblSchedule)
        End If
        If Not entity.tblTeacher Is Nothing Then
            visitor.Visit(entity.tblTeacher)
        End If
        If Not entity.tblPayScale Is Nothing Then
            visitor.Visit(entity.tblPayScale)
        End If
    End Sub

    ''' <summary>
    ''' Visits only the parent contract when it is set.
    ''' </summary>
    Public Shared Sub TraversetblTeacherContractYear(entity As tblTeacherContractYear, visitor As EntitiesParentIterator)
        If Not entity.tblTeacherContract Is Nothing Then
            visitor.Visit(entity.tblTeacherContract)
        End If
    End Sub

    ''' <summary>
    ''' Visits the activity before the contract, making up to two calls.
    ''' </summary>
    Public Shared Sub TraversetblTeacherContractYearAllowance(entity As tblTeacherContractYearAllowance, visitor As EntitiesParentIterator)
        If Not entity.tblActivity Is Nothing Then
            visitor.Visit(entity.tblActivity)
        End If
        If Not entity.tblTeacherContract Is Nothing Then
            visitor.Visit(entity.tblTeacherContract)
        End If
    End Sub

    ''' <summary>
    ''' Has a single teacher check.
    ''' </summary>
    Public Shared Sub TraversetblTeacherFTE(entity As tblTeacherFTE, visitor As EntitiesParentIterator)
        If Not entity.tblTeacher Is Nothing Then
            visitor.Visit(entity.tblTeacher)
        End If
    End Sub

    ''' <summary>
    ''' Makes four checks, with the teacher last. With every property set, Visit runs four times in
    ''' the order contact, ledger code, pay scale, teacher.
    ''' </summary>
    Public Shared Sub TraversetblTeacherPayClaim(entity As tblTeacherPayClaim, visitor As EntitiesParentIterator)
        If Not entity.tblContact Is Nothing Then
            visitor.Visit(entity.tblContact)
        End If
        If Not entity.tblLedgerCode Is Nothing Then
            visitor.Visit(entity.tblLedgerCode)
        End If
        If Not entity.tblPayScale Is Nothing Then
            visitor.Visit(entity.tblPayScale)
        End If
        If Not entity.tblTeacher Is Nothing Then
            visitor.Visit(entity.tblTeacher)
        End If
    End Sub

    ''' <summary>
    ''' Visits the ledger code, then the teacher.
    ''' </summary>
    Public Shared Sub TraversetblTeacherPayment(entity As tblTeacherPayment, visitor As EntitiesParentIterator)
        If Not entity.tblLedgerCode Is Nothing Then
            visitor.Visit(entity.tblLedgerCode)
        End If
        If Not entity.tblTeacher Is Nothing Then
            visitor.Visit(entity.tblTeacher)
        End If
    End Sub

    ''' <summary>
    ''' Visits the teacher before the pay scale.
    ''' </summary>
    Public Shared Sub TraversetblTeacherPayScale(entity As tblTeacherPayScale, visitor As EntitiesParentIterator)
        If Not entity.tblTeacher Is Nothing Then
            visitor.Visit(entity.tblTeacher)
        End If
        If Not entity.tblPayScale Is Nothing Then
            visitor.Visit(entity.tblPayScale)
        End If
    End Sub

    ''' <summary>
    ''' Has a single teacher check.
    ''' </summary>
    Public Shared Sub TraversetblTeacherQualification(entity As tblTeacherQualification, visitor As EntitiesParentIterator)
        If Not entity.tblTeacher Is Nothing Then
            visitor.Visit(entity.tblTeacher)
        End If
    End Sub

    ''' <summary>
    ''' Empty body.
    ''' </summary>
    Public Shared Sub TraversetblTransType(entity As tblTransType, visitor As EntitiesParentIterator)
    End Sub

    ''' <summary>
    ''' Empty body.
    ''' </summary>
    Public Shared Sub TraversetblUpdateLogBatch(entity As tblUpdateLogBatch, visitor As EntitiesParentIterator)
    End Sub

    ''' <summary>
    ''' Empty body; the item type has no properties examined here.
    ''' </summary>
    Public Shared Sub TraversetblUpdateLogBatchItem(entity As tblUpdateLogBatchItem, visitor As EntitiesParentIterator)
    End Sub

    ''' <summary>
    ''' Visits the contact when it is set; the entity must not be Nothing.
    ''' </summary>
    Public Shared Sub TraversetblUser(entity As tblUser, visitor As EntitiesParentIterator)
        If Not entity.tblContact Is Nothing Then
            visitor.Visit(entity.tblContact)
        End If
    End Sub

    ''' <summary>
    ''' This method and the next four each test only tblUserField, so each makes at most one Visit
    ''' call.
    ''' </summary>
    Public Shared Sub TraversetblUserDataBit(entity As tblUserDataBit, visitor As EntitiesParentIterator)
        If Not entity.tblUserField Is Nothing Then
            visitor.Visit(entity.tblUserField)
        End If
    End Sub

    Public Shared Sub TraversetblUserDataInt(entity As tblUserDataInt, visitor As EntitiesParentIterator)
        If Not entity.tblUserField Is Nothing Then
            visitor.Visit(entity.tblUserField)
        End If
    End Sub

    Public Shared Sub TraversetblUserDataReal(entity As tblUserDataReal, visitor As EntitiesParentIterator)
        If Not entity.tblUserField Is Nothing Then
            visitor.Visit(entity.tblUserField)
        End If
    End Sub

    Public Shared Sub TraversetblUserDataSmallDateTime(entity As tblUserDataSmallDateTime, visitor As EntitiesParentIterator)
        If Not entity.tblUserField Is Nothing Then
            visitor.Visit(entity.tblUserField)
        End If
    End Sub

    Public Shared Sub TraversetblUserDataText(entity As tblUserDataText, visitor As EntitiesParentIterator)
        If Not entity.tblUserField Is Nothing Then
            visitor.Visit(entity.tblUserField)
        End If
    End Sub

    ''' <summary>
    ''' Unlike the other user-data methods, also visits the chosen list item after the field. With
    ''' both set, Visit runs twice.
    ''' </summary>
    Public Shared Sub TraversetblUserDataValueList(entity As tblUserDataValueList, visitor As EntitiesParentIterator)
        If Not entity.tblUserField Is Nothing Then
            visitor.Visit(entity.tblUserField)
        End If
        If Not entity.tblUserFieldValueListItem Is Nothing Then
            visitor.Visit(entity.tblUserFieldValueListItem)
        End If
    End Sub

    ''' <summary>
    ''' Visits the owning tab when it is set.
    ''' </summary>
    Public Shared Sub TraversetblUserField(entity As tblUserField, visitor As EntitiesParentIterator)
        If Not entity.tblUserTab Is Nothing Then
            visitor.Visit(entity.tblUserTab)
        End If
    End Sub

    ''' <summary>
    ''' Has a single field check, so at most one Visit call.
    ''' </summary>
    Public Shared Sub TraversetblUserFieldValueListItem(entity As tblUserFieldValueListItem, visitor As EntitiesParentIterator)
        If Not entity.tblUserField Is Nothing Then
            visitor.Visit(entity.tblUserField)
        End If
    End Sub

    ''' <summary>
    ''' Empty body.
    ''' </summary>
    Public Shared Sub TraversetblUserGroup(entity As tblUserGroup, visitor As EntitiesParentIterator)
    End Sub

    ''' <summary>
    ''' Visits the group when it is set.
    ''' </summary>
    Public Shared Sub TraversetblUserGroupRight(entity As tblUserGroupRight, visitor As EntitiesParentIterator)
        If Not entity.tblUserGroup Is Nothing Then
            visitor.Visit(entity.tblUserGroup)
        End If
    End Sub

    ''' <summary>
    ''' Visits the group before the user. Either one may be Nothing without stopping the other
    ''' check.
    ''' </summary>
    Public Shared Sub TraversetblUserRight(entity As tblUserRight, visitor As EntitiesParentIterator)
        If Not entity.tblUserGroup Is Nothing Then
            visitor.Visit(entity.tblUserGroup)
        End If
        If Not entity.tblUser Is Nothing Then
            visitor.Visit(entity.tblUser)
        End If
    End Sub

    ''' <summary>
    ''' Empty body.
    ''' </summary>
    Public Shared Sub TraversetblUserTab(entity As tblUserTab, visitor As EntitiesParentIterator)
    End Sub

    ''' <summary>
    ''' Empty body.
    ''' </summary>
    Public Shared Sub TraversetblVATCode(entity As tblVATCode, visitor As EntitiesParentIterator)
    End Sub

    ''' <summary>
    ''' Has a single contact check.
    ''' </summary>
    Public Shared Sub TraversetblVenueRoom(entity As tblVenueRoom, visitor As EntitiesParentIterator)
        If Not entity.tblContact Is Nothing Then
            visitor.Visit(entity.tblContact)
        End If
    End Sub

    ''' <summary>
    ''' Like each vw-prefixed method through the end of the class, this has an empty body, so
    ''' neither argument is read and no Visit call is made.
    ''' </summary>
    Public Shared Sub Traversevw_DebtorsLedger(entity As vw_DebtorsLedger, visitor As EntitiesParentIterator)
    End Sub

    Public Shared Sub TraversevwActivityPlan(entity As vwActivityPlan, visitor As EntitiesParentIterator)
    End Sub

    Public Shared Sub TraversevwAllBillingPeriod(entity As vwAllBillingPeriod, visitor As EntitiesParentIterator)
    End Sub

    Public Shared Sub TraversevwCentre(entity As vwCentre, visitor As EntitiesParentIterator)
    End Sub

    Public Shared Sub TraversevwContactListMember(entity As vwContactListMember, visitor As EntitiesParentIterator)
    End Sub

    Public Shared Sub TraversevwDebtor(entity As vwDebtor, visitor As EntitiesParentIterator)
    End Sub

    Public Shared Sub TraversevwGovApptPosition(entity As vwGovApptPosition, visitor As EntitiesParentIterator)
    End Sub

    Public Shared Sub TraversevwGovernor(entity As vwGovernor, visitor As EntitiesParentIterator)
    End Sub

    Public Shared Sub TraversevwGovernorAppointment(entity As vwGovernorAppointment, visitor As EntitiesParentIterator)
    End Sub

    Public Shared Sub TraversevwGroup(entity As vwGroup, visitor As EntitiesParentIterator)
    End Sub

    Public Shared Sub TraversevwLesson(entity As vwLesson, visitor As EntitiesParentIterator)
    End Sub

    Public Shared Sub TraversevwMainContact(entity As vwMainContact, visitor As EntitiesParentIterator)
    End Sub

    Public Shared Sub TraversevwNote(entity As vwNote, visitor As EntitiesParentIterator)
    End Sub

    Public Shared Sub TraversevwOpportunity(entity As vwOpportunity, visitor As EntitiesParentIterator)
    End Sub

    ''' <summary>
    ''' Empty body, like the other vw-prefixed methods.
    ''' </summary>
    Public Shared Sub TraversevwPupil(entity As vwPupil, visitor As EntitiesParentIterator)
    End Sub

    Public Shared Sub TraversevwPupilEvent(entity As vwPupilEvent, visitor As EntitiesParentIterator)
    End Sub

    Public Shared Sub TraversevwPupilGroupMembership(entity As vwPupilGroupMembership, visitor As EntitiesParentIterator)
    End Sub

    Public Shared Sub TraversevwPupilLesson(entity As vwPupilLesson, visitor As EntitiesParentIterator)
    End Sub

    Public Shared Sub TraversevwPupilNote(entity As vwPupilNote, visitor As EntitiesParentIterator)
    End Sub

    Public Shared Sub TraversevwPupilResourceHireLoan(entity As vwPupilResourceHireLoan, visitor As EntitiesParentIterator)
    End Sub

    Public Shared Sub TraversevwPupilSubscription(entity As vwPupilSubscription, visitor As EntitiesParentIterator)
    End Sub

    Public Shared Sub TraversevwPupilWaitingList(entity As vwPupilWaitingList, visitor As EntitiesParentIterator)
    End Sub

    Public Shared Sub TraversevwResource(entity As vwResource, visitor As EntitiesParentIterator)
    End Sub

    Public Shared Sub TraversevwResourceHireLoan(entity As vwResourceHireLoan, visitor As EntitiesParentIterator)
    End Sub

    Public Shared Sub TraversevwSchool(entity As vwSchool, visitor As EntitiesParentIterator)
    End Sub

    Public Shared Sub TraversevwSession(entity As vwSession, visitor As EntitiesParentIterator)
    End Sub

    Public Shared Sub TraversevwTeacher(entity As vwTeacher, visitor As EntitiesParentIterator)
    End Sub

    Public Shared Sub TraversevwTeacherSession(entity As vwTeacherSession, visitor As EntitiesParentIterator)
    End Sub

    ''' <summary>
    ''' Empty body and last in the class; calling it with any arguments, including Nothing, has no
    ''' effect.
    ''' </summary>
    Public Shared Sub TraversevwUser(entity As vwUser, visitor As EntitiesParentIterator)
    End Sub

End Class

End Namespace
