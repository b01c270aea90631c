Namespace Models
Partial Public Class EntitiesExtensions

  'tblTeacher
  Public Shared Sub TraversetblTeacher(entity As tblTeacher, visitor As Tortenix.DataObject.Models.EntitiesIterator)
    ' The entity argument is read with no Nothing check, so passing Nothing throws
    ' NullReferenceException on this first property read. Example: a teacher with tblArea set,
    ' tblContact Nothing and two exams gives Visit(area), then Visit(exam 1), then Visit(exam 2),
    ' with the other references and collections following in the order below.
    If entity.tblArea IsNot Nothing Then
        visitor.Visit(entity.tblArea)
    End If
    If entity.tblContact IsNot Nothing Then
        visitor.Visit(entity.tblContact)
    End If
    If entity.tblDepartment IsNot Nothing Then
        visitor.Visit(entity.tblDepartment)
    End If
    If entity.tblEventScheduleTeachers IsNot Nothing Then
        ' Each collection is checked for Nothing as a whole, but its members are not, so a Nothing
        ' element inside a collection goes straight to visitor.Visit. An empty collection produces
        ' no calls at all.
        For Each child As tblEventScheduleTeacher In entity.tblEventScheduleTeachers
            visitor.Visit(child)
        Next
    End If
    If entity.tblExams IsNot Nothing Then
        For Each child As tblExam In entity.tblExams
            visitor.Visit(child)
        Next
    End If
    If entity.tblFaculty IsNot Nothing Then
        visitor.Visit(entity.tblFaculty)
    End If
    If entity.tblGroups IsNot Nothing Then
        For Each child As tblGroup In entity.tblGroups
            visitor.Visit(child)
        Next
    End If
    If entity.tblOnlineTuitionLines IsNot Nothing Then
        For Each child As tblOnlineTuitionLine In entity.tblOnlineTuitionLines
            visitor.Visit(child)
        Next
    End If
    If entity.tblProspectus IsNot Nothing Then
        ' The collection is tblProspectus and its members are typed tblProspectu. A member that is
        ' not a tblProspectu makes the For Each throw InvalidCastException.
        For Each child As tblProspectu In entity.tblProspectus
            visitor.Visit(child)
        Next
    End If
    If entity.tblPupilApplications IsNot Nothing Then
        For Each child As tblPupilApplication In entity.tblPupilApplications
            visitor.Visit(child)
        Next
    End If
    If entity.tblPupilProvisions IsNot Nothing Then
        For Each child As tblPupilProvision In entity.tblPupilProvisions
            visitor.Visit(child)
        Next
    End If
    If entity.tblResourceHireLoans IsNot Nothing Then
        For Each child As tblResourceHireLoan In entity.tblResourceHireLoans
            visitor.Visit(child)
        Next
    End If
    ' tblTeacher1 yields tblTeacher objects and tblTeacher2 is a single tblTeacher, so the visitor
    ' receives teachers of the same type as the one being traversed. A caller that walks onward
    ' from each visited teacher must track what it has seen, or it can return to this teacher.
    If entity.tblTeacher1 IsNot Nothing Then
        For Each child As tblTeacher In entity.tblTeacher1
            visitor.Visit(child)
        Next
    End If
    If entity.tblTeacher2 IsNot Nothing Then
        visitor.Visit(entity.tblTeacher2)
    End If
    ' TraversetblTeacherContract hands its tblTeachers back to the visitor, so teacher and
    ' contract each lead to the other. This is one of the two-way links that make repeat visits
    ' possible.
    If entity.tblTeacherContract IsNot Nothing Then
        visitor.Visit(entity.tblTeacherContract)
    End If
    If entity.tblTeacherActivities IsNot Nothing Then
        For Each child As tblTeacherActivity In entity.tblTeacherActivities
            visitor.Visit(child)
        Next
    End If
    If entity.tblTeacherContractLineDetails IsNot Nothing Then
        For Each child As tblTeacherContractLineDetail In entity.tblTeacherContractLineDetails
            visitor.Visit(child)
        Next
    End If
    If entity.tblTeacherFTEs IsNot Nothing Then
        For Each child As tblTeacherFTE In entity.tblTeacherFTEs
            visitor.Visit(child)
        Next
    End If
    If entity.tblTeacherPayments IsNot Nothing Then
        For Each child As tblTeacherPayment In entity.tblTeacherPayments
            visitor.Visit(child)
        Next
    End If
    If entity.tblTeacherPayScales IsNot Nothing Then
        For Each child As tblTeacherPayScale In entity.tblTeacherPayScales
            visitor.Visit(child)
        Next
    End If
    If entity.tblTeacherQualifications IsNot Nothing Then
        For Each child As tblTeacherQualification In entity.tblTeacherQualifications
            visitor.Visit(child)
        Next
    End If
    ' The waiting lists and pay claims are handed over last, after the qualifications. Code that
    ' relies on the order of Visit calls for a teacher depends on this position.
    If entity.tblGroupWaitingLists IsNot Nothing Then
        For Each child As tblGroupWaitingList In entity.tblGroupWaitingLists
            visitor.Visit(child)
        Next
    End If
    If entity.tblPupilWaitingLists IsNot Nothing Then
        For Each child As tblPupilWaitingList In entity.tblPupilWaitingLists
            visitor.Visit(child)
        Next
    End If
    If entity.tblTeacherPayClaims IsNot Nothing Then
        For Each child As tblTeacherPayClaim In entity.tblTeacherPayClaims
            visitor.Visit(child)
        Next
    End If
  End Sub

  'tblTeacherActivity
  Public Shared Sub TraversetblTeacherActivity(entity As tblTeacherActivity, visitor As Tortenix.DataObject.Models.EntitiesIterator)
    ' Each of the four references is checked and passed on its own. If
    ' tblAssessmentByFromAssessment and tblAssessmentByToAssessment point to the same object, the
    ' visitor receives it twice, because nothing compares them.
    If entity.tblActivity IsNot Nothing Then
        visitor.Visit(entity.tblActivity)
    End If
    If entity.tblAssessmentByFromAssessment IsNot Nothing Then
        visitor.Visit(entity.tblAssessmentByFromAssessment)
    End If
    If entity.tblAssessmentByToAssessment IsNot Nothing Then
        visitor.Visit(entity.tblAssessmentByToAssessment)
    End If
    ' The owning teacher lists this activity in tblTeacherActivities, so the link is visited from
    ' both ends.
    If entity.tblTeacher IsNot Nothing Then
        visitor.Visit(entity.tblTeacher)
    End If
  End Sub

  'tblTeacherContract
  Public Shared Sub TraversetblTeacherContract(entity As tblTeacherContract, visitor As Tortenix.DataObject.Models.EntitiesIterator)
    ' A contract passes only collections: its years, its year allowances and the teachers that
    ' point to it. Each of the first two collections leads back to this contract through its own
    ' Traverse method.
    If entity.tblTeacherContractYears IsNot Nothing Then
        For Each child As tblTeacherContractYear In entity.tblTeacherContractYears
            visitor.Visit(child)
        Next
    End If
    If entity.tblTeacherContractYearAllowances IsNot Nothing Then
        For Each child As tblTeacherContractYearAllowance In entity.tblTeacherContractYearAllowances
            visitor.Visit(child)
        Next
    End If
    ' These teachers each pass this contract back through their tblTeacherContract reference. One
    ' contract shared by three teachers therefore shows up again from each of them.
    If entity.tblTeachers IsNot Nothing Then
        For Each child As tblTeacher In entity.tblTeachers
            visitor.Visit(child)
        Next
    End If
  End Sub

  'tblTeacherContractLineDetail
  Public Shared Sub TraversetblTeacherContractLineDetail(entity As tblTeacherContractLineDetail, visitor As Tortenix.DataObject.Models.EntitiesIterator)
    ' A line detail passes two diary collections first, then its schedule, teacher and pay scale
    ' as single references, skipping any that are Nothing.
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
    If entity.tblTeacher IsNot Nothing Then
        visitor.Visit(entity.tblTeacher)
    End If
    ' tblPayScale is also passed from pay claims and teacher pay scale rows in this file, so one
    ' pay scale can reach the visitor from several different owners in a wider walk.
    If entity.tblPayScale IsNot Nothing Then
        visitor.Visit(entity.tblPayScale)
    End If
  End Sub

  'tblTeacherContractYear
  Public Shared Sub TraversetblTeacherContractYear(entity As tblTeacherContractYear, visitor As Tortenix.DataObject.Models.EntitiesIterator)
    ' A contract year leads only back to its contract. From there TraversetblTeacherContract
    ' passes every year again, including this one.
    If entity.tblTeacherContract IsNot Nothing Then
        visitor.Visit(entity.tblTeacherContract)
    End If
  End Sub

  'tblTeacherContractYearAllowance
  Public Shared Sub TraversetblTeacherContractYearAllowance(entity As tblTeacherContractYearAllowance, visitor As Tortenix.DataObject.Models.EntitiesIterator)
    ' An allowance passes its activity before its contract. Either reference is skipped when it is
    ' Nothing.
    If entity.tblActivity IsNot Nothing Then
        visitor.Visit(entity.tblActivity)
    End If
    If entity.tblTeacherContract IsNot Nothing Then
        visitor.Visit(entity.tblTeacherContract)
    End If
  End Sub

  'tblTeacherFTE
  Public Shared Sub TraversetblTeacherFTE(entity As tblTeacherFTE, visitor As Tortenix.DataObject.Models.EntitiesIterator)
    ' An FTE row leads only back to its teacher, which in turn lists it in tblTeacherFTEs.
    If entity.tblTeacher IsNot Nothing Then
        visitor.Visit(entity.tblTeacher)
    End If
  End Sub

  'tblTeacherPayClaim
  Public Shared Sub TraversetblTeacherPayClaim(entity As tblTeacherPayClaim, visitor As Tortenix.DataObject.Models.EntitiesIterator)
    ' A pay claim passes up to four references in the order contact, ledger code, pay scale,
    ' teacher. Each one is skipped on its own when Nothing, so a claim with only a teacher set
    ' gives a single Visit call.
    If entity.tblContact IsNot Nothing Then
        visitor.Visit(entity.tblContact)
    End If
    If entity.tblLedgerCode IsNot Nothing Then
        visitor.Visit(entity.tblLedgerCode)
    End If
    If entity.tblPayScale IsNot Nothing Then
        visitor.Visit(entity.tblPayScale)
    End If
    If entity.tblTeacher IsNot Nothing Then
        visitor.Visit(entity.tblTeacher)
    End If
  End Sub

  'tblTeacherPayment
  Public Shared Sub TraversetblTeacherPayment(entity As tblTeacherPayment, visitor As Tortenix.DataObject.Models.EntitiesIterator)
    ' A payment passes its ledger code and then its teacher. The teacher passes the payment back
    ' through tblTeacherPayments.
    If entity.tblLedgerCode IsNot Nothing Then
        visitor.Visit(entity.tblLedgerCode)
    End If
    If entity.tblTeacher IsNot Nothing Then
        visitor.Visit(entity.tblTeacher)
    End If
  End Sub

  'tblTeacherPayScale
  Public Shared Sub TraversetblTeacherPayScale(entity As tblTeacherPayScale, visitor As Tortenix.DataObject.Models.EntitiesIterator)
    ' Both references of a teacher pay scale row are passed. The teacher comes first, then the pay
    ' scale.
    If entity.tblTeacher IsNot Nothing Then
        visitor.Visit(entity.tblTeacher)
    End If
    If entity.tblPayScale IsNot Nothing Then
        visitor.Visit(entity.tblPayScale)
    End If
  End Sub

  'tblTeacherQualification
  Public Shared Sub TraversetblTeacherQualification(entity As tblTeacherQualification, visitor As Tortenix.DataObject.Models.EntitiesIterator)
    ' A qualification leads only back to its teacher.
    If entity.tblTeacher IsNot Nothing Then
        visitor.Visit(entity.tblTeacher)
    End If
  End Sub

  'tblTransType
  Public Shared Sub TraversetblTransType(entity As tblTransType, visitor As Tortenix.DataObject.Models.EntitiesIterator)
    ' A transaction type passes only its debtors letters. The two update-log batch methods that
    ' follow have empty bodies and pass nothing, so any entity of those types ends the walk.
    If entity.tblDebtorsLetters IsNot Nothing Then
        For Each child As tblDebtorsLetter In entity.tblDebtorsLetters
            visitor.Visit(child)
        Next
    End If
  End Sub

  'tblUpdateLogBatch
  Public Shared Sub TraversetblUpdateLogBatch(entity As tblUpdateLogBatch, visitor As Tortenix.DataObject.Models.EntitiesIterator)

  End Sub

  'tblUpdateLogBatchItem
  Public Shared Sub TraversetblUpdateLogBatchItem(entity As tblUpdateLogBatchItem, visitor As Tortenix.DataObject.Models.EntitiesIterator)

  End Sub

  'tblUser
  Public Shared Sub TraversetblUser(entity As tblUser, visitor As Tortenix.DataObject.Models.EntitiesIterator)
    ' A user passes its contact first and then eight collections. Every collection is skipped when
    ' Nothing and yields one Visit per member otherwise.
    If entity.tblContact IsNot Nothing Then
        visitor.Visit(entity.tblContact)
    End If
    If entity.tblContactActivities IsNot Nothing Then
        For Each child As tblContactActivity In entity.tblContactActivities
            visitor.Visit(child)
        Next
    End If
    If entity.tblCurrentUsers IsNot Nothing Then
        For Each child As tblCurrentUser In entity.tblCurrentUsers
            visitor.Visit(child)
        Next
    End If
    If entity.tblDLCreditSubmissions IsNot Nothing Then
        For Each child As tblDLCreditSubmission In entity.tblDLCreditSubmissions
            visitor.Visit(child)
        Next
    End If
    If entity.tblFunctionLogs IsNot Nothing Then
        For Each child As tblFunctionLog In entity.tblFunctionLogs
            visitor.Visit(child)
        Next
    End If
    If entity.tblOpportunities IsNot Nothing Then
        For Each child As tblOpportunity In entity.tblOpportunities
            visitor.Visit(child)
        Next
    End If
    If entity.tblSMSLogs IsNot Nothing Then
        For Each child As tblSMSLog In entity.tblSMSLogs
            visitor.Visit(child)
        Next
    End If
    ' The same tblUserRight rows are also passed from TraversetblUserGroup, and each right passes
    ' both its group and its user. A right is therefore reachable from either side.
    If entity.tblUserRights IsNot Nothing Then
        For Each child As tblUserRight In entity.tblUserRights
            visitor.Visit(child)
        Next
    End If
    If entity.tblPublishErrors IsNot Nothing Then
        For Each child As tblPublishError In entity.tblPublishErrors
            visitor.Visit(child)
        Next
    End If
  End Sub

  'tblUserDataBit
  Public Shared Sub TraversetblUserDataBit(entity As tblUserDataBit, visitor As Tortenix.DataObject.Models.EntitiesIterator)
    ' Each of the typed user data rows (bit, int, real, small date time, text) leads only to its
    ' tblUserField. The field lists every row of each kind, so field and value rows reference each
    ' other.
    If entity.tblUserField IsNot Nothing Then
        visitor.Visit(entity.tblUserField)
    End If
  End Sub

  'tblUserDataInt
  Public Shared Sub TraversetblUserDataInt(entity As tblUserDataInt, visitor As Tortenix.DataObject.Models.EntitiesIterator)
    If entity.tblUserField IsNot Nothing Then
        visitor.Visit(entity.tblUserField)
    End If
  End Sub

  'tblUserDataReal
  Public Shared Sub TraversetblUserDataReal(entity As tblUserDataReal, visitor As Tortenix.DataObject.Models.EntitiesIterator)
    If entity.tblUserField IsNot Nothing Then
        visitor.Visit(entity.tblUserField)
    End If
  End Sub

  'tblUserDataSmallDateTime
  Public Shared Sub TraversetblUserDataSmallDateTime(entity As tblUserDataSmallDateTime, visitor As Tortenix.DataObject.Models.EntitiesIterator)
    If entity.tblUserField IsNot Nothing Then
        visitor.Visit(entity.tblUserField)
    End If
  End Sub

  'tblUserDataText
  Public Shared Sub TraversetblUserDataText(entity As tblUserDataText, visitor As Tortenix.DataObject.Models.EntitiesIterator)
    If entity.tblUserField IsNot Nothing Then
        visitor.Visit(entity.tblUserField)
    End If
  End Sub

  'tblUserDataValueList
  Public Shared Sub TraversetblUserDataValueList(entity As tblUserDataValueList, visitor As Tortenix.DataObject.Models.EntitiesIterator)
    ' A value list row passes its field and then the list item it points to. Both of those pass
    ' value list rows back: the field through tblUserDataValueLists and the item through its own
    ' tblUserDataValueLists.
    If entity.tblUserField IsNot Nothing Then
        visitor.Visit(entity.tblUserField)
    End If
    If entity.tblUserFieldValueListItem IsNot Nothing Then
        visitor.Visit(entity.tblUserFieldValueListItem)
    End If
  End Sub

  'tblUserField
  Public Shared Sub TraversetblUserField(entity As tblUserField, visitor As Tortenix.DataObject.Models.EntitiesIterator)
    ' A field passes the six kinds of value rows in a fixed order, then its tab, then its value
    ' list items. With two int rows and one tab, for example, the visitor gets two Visit calls for
    ' the ints followed later by one for the tab.
    If entity.tblUserDataBits IsNot Nothing Then
        For Each child As tblUserDataBit In entity.tblUserDataBits
            visitor.Visit(child)
        Next
    End If
    If entity.tblUserDataInts IsNot Nothing Then
        For Each child As tblUserDataInt In entity.tblUserDataInts
            visitor.Visit(child)
        Next
    End If
    If entity.tblUserDataReals IsNot Nothing Then
        For Each child As tblUserDataReal In entity.tblUserDataReals
            visitor.Visit(child)
        Next
    End If
    If entity.tblUserDataSmallDateTimes IsNot Nothing Then
        For Each child As tblUserDataSmallDateTime In entity.tblUserDataSmallDateTimes
            visitor.Visit(child)
        Next
    End If
    If entity.tblUserDataTexts IsNot Nothing Then
        For Each child As tblUserDataText In entity.tblUserDataTexts
            visitor.Visit(child)
        Next
    End If
    If entity.tblUserDataValueLists IsNot Nothing Then
        For Each child As tblUserDataValueList In entity.tblUserDataValueLists
            visitor.Visit(child)
        Next
    End If
    ' The tab is the only single reference here, and it sits between collections, so the visitor
    ' sees it after every data row and before any list item.
    If entity.tblUserTab IsNot Nothing Then
        visitor.Visit(entity.tblUserTab)
    End If
    If entity.tblUserFieldValueListItems IsNot Nothing Then
        For Each child As tblUserFieldValueListItem In entity.tblUserFieldValueListItems
            visitor.Visit(child)
        Next
    End If
  End Sub

  'tblUserFieldValueListItem
  Public Shared Sub TraversetblUserFieldValueListItem(entity As tblUserFieldValueListItem, visitor As Tortenix.DataObject.Models.EntitiesIterator)
    ' A value list item passes the value rows that point to it and then its field. The field lists
    ' the same item in tblUserFieldValueListItems.
    If entity.tblUserDataValueLists IsNot Nothing Then
        For Each child As tblUserDataValueList In entity.tblUserDataValueLists
            visitor.Visit(child)
        Next
    End If
    If entity.tblUserField IsNot Nothing Then
        visitor.Visit(entity.tblUserField)
    End If
  End Sub

  'tblUserGroup
  Public Shared Sub TraversetblUserGroup(entity As tblUserGroup, visitor As Tortenix.DataObject.Models.EntitiesIterator)
    ' A user group passes its group rights and then its user rights. Both kinds of row lead back
    ' to this group.
    If entity.tblUserGroupRights IsNot Nothing Then
        For Each child As tblUserGroupRight In entity.tblUserGroupRights
            visitor.Visit(child)
        Next
    End If
    If entity.tblUserRights IsNot Nothing Then
        For Each child As tblUserRight In entity.tblUserRights
            visitor.Visit(child)
        Next
    End If
  End Sub

  'tblUserGroupRight
  Public Shared Sub TraversetblUserGroupRight(entity As tblUserGroupRight, visitor As Tortenix.DataObject.Models.EntitiesIterator)
    ' A group right leads only back to its group.
    If entity.tblUserGroup IsNot Nothing Then
        visitor.Visit(entity.tblUserGroup)
    End If
  End Sub

  'tblUserRight
  Public Shared Sub TraversetblUserRight(entity As tblUserRight, visitor As Tortenix.DataObject.Models.EntitiesIterator)
    ' A user right passes its group before its user. Either reference is skipped when Nothing.
    If entity.tblUserGroup IsNot Nothing Then
        visitor.Visit(entity.tblUserGroup)
    End If
    If entity.tblUser IsNot Nothing Then
        visitor.Visit(entity.tblUser)
    End If
  End Sub

  'tblUserTab
  Public Shared Sub TraversetblUserTab(entity As tblUserTab, visitor As Tortenix.DataObject.Models.EntitiesIterator)
    ' A tab passes every field in tblUserFields, and each field passes this tab back through
    ' tblUserTab.
    If entity.tblUserFields IsNot Nothing Then
        For Each child As tblUserField In entity.tblUserFields
            visitor.Visit(child)
        Next
    End If
  End Sub

  'tblVATCode
  Public Shared Sub TraversetblVATCode(entity As tblVATCode, visitor As Tortenix.DataObject.Models.EntitiesIterator)
    ' A VAT code has fifteen collections and no single references, so every Visit call made here
    ' is for a member of a collection. A VAT code with all collections empty or Nothing makes no
    ' calls.
    If entity.tblActivityGroups IsNot Nothing Then
        For Each child As tblActivityGroup In entity.tblActivityGroups
            visitor.Visit(child)
        Next
    End If
    If entity.tblAssets IsNot Nothing Then
        For Each child As tblAsset In entity.tblAssets
            visitor.Visit(child)
        Next
    End If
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
    If entity.tblExpenses IsNot Nothing Then
        For Each child As tblExpense In entity.tblExpenses
            visitor.Visit(child)
        Next
    End If
    If entity.tblInternalBillingLines IsNot Nothing Then
        For Each child As tblInternalBillingLine In entity.tblInternalBillingLines
            visitor.Visit(child)
        Next
    End If
    If entity.tblProducts IsNot Nothing Then
        For Each child As tblProduct In entity.tblProducts
            visitor.Visit(child)
        Next
    End If
    If entity.tblResourceGroups IsNot Nothing Then
        For Each child As tblResourceGroup In entity.tblResourceGroups
            visitor.Visit(child)
        Next
    End If
    ' tblGroup members are also passed from TraversetblTeacher, so one group can reach the visitor
    ' once from its teacher and once from its VAT code.
    If entity.tblGroups IsNot Nothing Then
        For Each child As tblGroup In entity.tblGroups
            visitor.Visit(child)
        Next
    End If
    If entity.tblDLInvoiceLines IsNot Nothing Then
        For Each child As tblDLInvoiceLine In entity.tblDLInvoiceLines
            visitor.Visit(child)
        Next
    End If
  End Sub

  'tblVenueRoom
  Public Shared Sub TraversetblVenueRoom(entity As tblVenueRoom, visitor As Tortenix.DataObject.Models.EntitiesIterator)
    ' Both collections hold tblDiaryVenue objects. A diary venue present in both is passed twice,
    ' because the two lists are walked separately and not merged.
    If entity.tblDiaryVenueByVenueRoom IsNot Nothing Then
        For Each child As tblDiaryVenue In entity.tblDiaryVenueByVenueRoom
            visitor.Visit(child)
        Next
    End If
    If entity.tblDiaryVenueByOrgVenueRoom IsNot Nothing Then
        For Each child As tblDiaryVenue In entity.tblDiaryVenueByOrgVenueRoom
            visitor.Visit(child)
        Next
    End If
    If entity.tblProvisions IsNot Nothing Then
        For Each child As tblProvision In entity.tblProvisions
            visitor.Visit(child)
        Next
    End If
    ' The contact is the only single reference and comes after all three collections. The view
    ' methods that follow have empty bodies, so traversal never continues from a view entity.
    If entity.tblContact IsNot Nothing Then
        visitor.Visit(entity.tblContact)
    End If
  End Sub

  'vw_DebtorsLedger
  Public Shared Sub Traversevw_DebtorsLedger(entity As vw_DebtorsLedger, visitor As Tortenix.DataObject.Models.EntitiesIterator)

  End Sub

  'vwActivityPlan
  Public Shared Sub TraversevwActivityPlan(entity As vwActivityPlan, visitor As Tortenix.DataObject.Models.EntitiesIterator)

  End Sub

  'vwAllBillingPeriod
  Public Shared Sub TraversevwAllBillingPeriod(entity As vwAllBillingPeriod, visitor As Tortenix.DataObject.Models.EntitiesIterator)

  End Sub

  'vwCentre
  Public Shared Sub TraversevwCentre(entity As vwCentre, visitor As Tortenix.DataObject.Models.EntitiesIterator)

  End Sub

  'vwContactListMember
  Public Shared Sub TraversevwContactListMember(entity As vwContactListMember, visitor As Tortenix.DataObject.Models.EntitiesIterator)

  End Sub

  'vwDebtor
  Public Shared Sub TraversevwDebtor(entity As vwDebtor, visitor As Tortenix.DataObject.Models.EntitiesIterator)

  End Sub

  'vwGovApptPosition
  Public Shared Sub TraversevwGovApptPosition(entity As vwGovApptPosition, visitor As Tortenix.DataObject.Models.EntitiesIterator)

  End Sub

  'vwGovernor
  Public Shared Sub TraversevwGovernor(entity As vwGovernor, visitor As Tortenix.DataObject.Models.EntitiesIterator)

  End Sub

  'vwGovernorAppointment
  Public Shared Sub TraversevwGovernorAppointment(entity As vwGovernorAppointment, visitor As Tortenix.DataObject.Models.EntitiesIterator)

  End Sub

  'vwGroup
  Public Shared Sub TraversevwGroup(entity As vwGroup, visitor As Tortenix.DataObject.Models.EntitiesIterator)

  End Sub

  'vwLesson
  Public Shared Sub TraversevwLesson(entity As vwLesson, visitor As Tortenix.DataObject.Models.EntitiesIterator)

  End Sub

  'vwMainContact
  Public Shared Sub TraversevwMainContact(entity As vwMainContact, visitor As Tortenix.DataObject.Models.EntitiesIterator)

  End Sub

  'vwNote
  Public Shared Sub TraversevwNote(entity As vwNote, visitor As Tortenix.DataObject.Models.EntitiesIterator)

  End Sub

  'vwOpportunity
  Public Shared Sub TraversevwOpportunity(entity As vwOpportunity, visitor As Tortenix.DataObject.Models.EntitiesIterator)

  End Sub

  'vwPupil
  Public Shared Sub TraversevwPupil(entity As vwPupil, visitor As Tortenix.DataObject.Models.EntitiesIterator)

  End Sub

  'vwPupilEvent
  Public Shared Sub TraversevwPupilEvent(entity As vwPupilEvent, visitor As Tortenix.DataObject.Models.EntitiesIterator)

  End Sub


End Class
End Namespace
