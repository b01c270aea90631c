' Turns an entity type and a record key into a short readable description of that record, taken
' from the database through the Entities context. GetRecordDsc is the public entry point. It first
' rejects types that are not concrete IRecordCard implementations. It then matches the exact type
' to a query that reads one text column from the matching table. Person and organisation types are
' handed to GetContactName, which reads tblContacts with the same key and builds a name. No state
' is kept between calls, and each call runs at most one query against the supplied context.
Imports Tortenix.DataObject.Models

''' <summary>
''' Holds only shared functions and no fields, so it is never instantiated and calls from different
''' contexts do not interact.
''' </summary>
Public Class DatabaseMetaData

    ''' <summary>
    ''' Gives one of three kinds of result. A concrete IRecordCard type with a case returns the
    ''' stored text, or Nothing when no row has that key in the non-contact branches. Any other type
    ''' returns an empty string. A concrete IRecordCard type without a case throws
    ''' InvalidOperationException. Callers must pass the runtime entity type itself, because
    ''' matching below is by type equality.
    ''' </summary>
    Public Shared Function GetRecordDsc(Ctx As Entities, EntityType As Type, RecordID As Guid) As String
        ' IsAssignableFrom also accepts types that implement IRecordCard through a base class. The
        ' IsAbstract test excludes abstract bases and the interface type itself, which reflection
        ' reports as abstract, so neither ever reaches the throwing Case Else.
        If (GetType(IRecordCard).IsAssignableFrom(EntityType) AndAlso (Not EntityType.IsAbstract)) Then
            ' Each Case compares EntityType for equality with one type, so a subclass of a listed
            ' entity does not match its parent's case and falls through to Case Else. Because the
            ' listed types are all distinct, the order of the cases does not change the result.
            Select Case EntityType
                Case GetType(tblActivity)
                    ' Every direct-table branch follows this shape: filter on the primary key,
                    ' project a single column, then FirstOrDefault. Only that one value is
                    ' requested from the table. When no row matches, the result is Nothing rather
                    ' than an empty string.
                    Return Ctx.tblActivities.Where(Function(tblActivity) tblActivity.Activity = RecordID).Select(Function(tblActivity) tblActivity.ActivityDsc).FirstOrDefault()
                Case GetType(tblActivityClassification)
                    Return Ctx.tblActivityClassifications.Where(Function(tblActivityClassification) tblActivityClassification.ActivityClassification = RecordID).Select(Function(tblActivityClassification) tblActivityClassification.ActivityClassificationDsc).FirstOrDefault()
                Case GetType(tblActivityGroup)
                    Return Ctx.tblActivityGroups.Where(Function(tblActivityGroup) tblActivityGroup.ActivityGroup = RecordID).Select(Function(tblActivityGroup) tblActivityGroup.ActivityGroupDsc).FirstOrDefault()
                Case GetType(tblActivityRate)
                    Return Ctx.tblActivityRates.Where(Function(tblActivityRate) tblActivityRate.ActivityRate = RecordID).Select(Function(tblActivityRate) tblActivityRate.ActivityRateDsc).FirstOrDefault()
                Case GetType(tblAllocHour)
                    ' The key column here is AllocHoursPlan, not a column named after the type.
                    ' Key and description column names vary from table to table, so each case must
                    ' name its own.
                    Return Ctx.tblAllocHours.Where(Function(tblAllocHour) tblAllocHour.AllocHoursPlan = RecordID).Select(Function(tblAllocHour) tblAllocHour.AllocHoursPlanDsc).FirstOrDefault()
                Case GetType(tblArea)
                    Return Ctx.tblAreas.Where(Function(tblArea) tblArea.Area = RecordID).Select(Function(tblArea) tblArea.AreaDsc).FirstOrDefault()
                Case GetType(tblAssessment)
                    ' Assessments are described by their code column rather than a description
                    ' column.
                    Return Ctx.tblAssessments.Where(Function(tblAssessment) tblAssessment.Assessment = RecordID).Select(Function(tblAssessment) tblAssessment.AssessmentCode).FirstOrDefault()
                Case GetType(tblAsset)
                    Return Ctx.tblAssets.Where(Function(tblAsset) tblAsset.Asset = RecordID).Select(Function(tblAsset) tblAsset.AssetDsc).FirstOrDefault()
                Case GetType(tblBank)
                    ' Banks are described by the account name.
                    Return Ctx.tblBanks.Where(Function(tblBank) tblBank.Bank = RecordID).Select(Function(tblBank) tblBank.BankAccName).FirstOrDefault()
                Case GetType(tblBillingType)
                    Return Ctx.tblBillingTypes.Where(Function(tblBillingType) tblBillingType.BillingType = RecordID).Select(Function(tblBillingType) tblBillingType.BillingTypeDsc).FirstOrDefault()
                Case GetType(tblCash)
                    ' Cash records use their name column.
                    Return Ctx.tblCashes.Where(Function(tblCash) tblCash.Cash = RecordID).Select(Function(tblCash) tblCash.CashName).FirstOrDefault()
                Case GetType(tblCentre)
                    ' The centre key is looked up in tblContacts, so a centre's record ID has to
                    ' be the same value as a ContactID. When no contact matches, this branch
                    ' returns an empty string instead of Nothing.
                    Return GetContactName(Ctx, RecordID)
                Case GetType(tblCoachRoute)
                    Return Ctx.tblCoachRoutes.Where(Function(tblCoachRoute) tblCoachRoute.CoachRoute = RecordID).Select(Function(tblCoachRoute) tblCoachRoute.CoachRouteDsc).FirstOrDefault()
                Case GetType(tblCommittee)
                    ' This table and the committee member type table below use ID-suffixed key
                    ' columns. Any new case must match each table's actual key property.
                    Return Ctx.tblCommittees.Where(Function(tblCommittee) tblCommittee.CommitteeID = RecordID).Select(Function(tblCommittee) tblCommittee.CommitteeDsc).FirstOrDefault()
                Case GetType(tblCommitteeMemberType)
                    Return Ctx.tblCommitteeMemberTypes.Where(Function(tblCommitteeMemberType) tblCommitteeMemberType.CommitteeMemberTypeID = RecordID).Select(Function(tblCommitteeMemberType) tblCommitteeMemberType.CommitteeMemberTypeDsc).FirstOrDefault()
                Case GetType(tblContact)
                    ' Contacts themselves go through the same name-building helper, so individuals
                    ' and organisations get different formats.
                    Return GetContactName(Ctx, RecordID)
                Case GetType(tblContactList)
                    Return Ctx.tblContactLists.Where(Function(tblContactList) tblContactList.ContactListID = RecordID).Select(Function(tblContactList) tblContactList.ContactListName).FirstOrDefault()
                Case GetType(tblContractRate)
                    Return Ctx.tblContractRates.Where(Function(tblContractRate) tblContractRate.ContractRate = RecordID).Select(Function(tblContractRate) tblContractRate.ContractRateDsc).FirstOrDefault()
                Case GetType(tblCourse)
                    Return Ctx.tblCourses.Where(Function(tblCourse) tblCourse.CourseId = RecordID).Select(Function(tblCourse) tblCourse.CourseDsc).FirstOrDefault()
                Case GetType(tblCreditor)
                    ' Creditors, like debtors, employees, groups and the other contact-backed
                    ' types below, share the ContactID key space.
                    Return GetContactName(Ctx, RecordID)
                Case GetType(tblCreditReason)
                    Return Ctx.tblCreditReasons.Where(Function(tblCreditReason) tblCreditReason.CreditReason = RecordID).Select(Function(tblCreditReason) tblCreditReason.CreditReasonDsc).FirstOrDefault()
                Case GetType(tblDebtor)
                    Return GetContactName(Ctx, RecordID)
                Case GetType(tblDepartment)
                    Return Ctx.tblDepartments.Where(Function(tblDepartment) tblDepartment.Department = RecordID).Select(Function(tblDepartment) tblDepartment.DepartmentDsc).FirstOrDefault()
                Case GetType(tblEvent)
                    ' Events are described by their title.
                    Return Ctx.tblEvents.Where(Function(tblEvent) tblEvent.EventID = RecordID).Select(Function(tblEvent) tblEvent.EventTitle).FirstOrDefault()
                Case GetType(tblEventCategory)
                    Return Ctx.tblEventCategories.Where(Function(tblEventCategory) tblEventCategory.EventCategory = RecordID).Select(Function(tblEventCategory) tblEventCategory.EventCategoryDsc).FirstOrDefault()
                Case GetType(tblEventCancelReason)
                    ' The description column here is ReasonDsc, not a name built from the type.
                    Return Ctx.tblEventCancelReasons.Where(Function(tblEventCancelReason) tblEventCancelReason.EventCancelReasonID = RecordID).Select(Function(tblEventCancelReason) tblEventCancelReason.ReasonDsc).FirstOrDefault()
                Case GetType(tblEventInterestSource)
                    Return Ctx.tblEventInterestSources.Where(Function(tblEventInterestSource) tblEventInterestSource.EventInterestSource = RecordID).Select(Function(tblEventInterestSource) tblEventInterestSource.EventInterestSourceDsc).FirstOrDefault()
                Case GetType(tblEventLevel)
                    Return Ctx.tblEventLevels.Where(Function(tblEventLevel) tblEventLevel.EventLevel = RecordID).Select(Function(tblEventLevel) tblEventLevel.EventLevelDsc).FirstOrDefault()
                Case GetType(tblEventPeriod)
                    Return Ctx.tblEventPeriods.Where(Function(tblEventPeriod) tblEventPeriod.EventPeriod = RecordID).Select(Function(tblEventPeriod) tblEventPeriod.EventPeriodDsc).FirstOrDefault()
                Case GetType(tblEventSection)
                    Return Ctx.tblEventSections.Where(Function(tblEventSection) tblEventSection.EventSection = RecordID).Select(Function(tblEventSection) tblEventSection.EventSectionDsc).FirstOrDefault()
                Case GetType(tblEventType)
                    Return Ctx.tblEventTypes.Where(Function(tblEventType) tblEventType.EventType = RecordID).Select(Function(tblEventType) tblEventType.EventTypeDsc).FirstOrDefault()
                Case GetType(tblReportDiscipline)
                    Return Ctx.tblReportDisciplines.Where(Function(tblReportDiscipline) tblReportDiscipline.ReportDiscipline = RecordID).Select(Function(tblReportDiscipline) tblReportDiscipline.DisciplineDsc).FirstOrDefault()
                Case GetType(tblReportComment)
                    ' The comment text is read first and shortened afterwards, rather than
                    ' returned directly like the other branches.
                    Dim Result As String = Ctx.tblReportComments.Where(Function(tblReportComment) tblReportComment.ReportComment = RecordID).Select(Function(tblReportComment) tblReportComment.CommentText).FirstOrDefault()
                    ' The Nothing check must come before Length, because reading Length on a
                    ' missing comment would throw. A missing row therefore still returns Nothing.
                    If (Result IsNot Nothing AndAlso Result.Length > 100) Then
                        ' Mid counts from 1, so this keeps characters 1 to 100. A 250-character
                        ' comment comes back as its first 100 characters. A comment of exactly 100
                        ' characters fails the greater-than test and is returned unchanged by the
                        ' Else branch.
                        Return Mid(Result, 1, 100)
                    Else
                        Return Result
                    End If
                Case GetType(tblReportCommentCategory)
                    Return Ctx.tblReportCommentCategories.Where(Function(tblReportCommentCategory) tblReportCommentCategory.ReportCommentCategory = RecordID).Select(Function(tblReportCommentCategory) tblReportCommentCategory.CategoryDsc).FirstOrDefault()
                Case GetType(tblReportLevel)
                    Return Ctx.tblReportLevels.Where(Function(tblReportLevel) tblReportLevel.ReportLevel = RecordID).Select(Function(tblReportLevel) tblReportLevel.LevelDsc).FirstOrDefault()
                Case GetType(tblReportTechnique)
                    Return Ctx.tblReportTechniques.Where(Function(tblReportTechnique) tblReportTechnique.ReportTechnique = RecordID).Select(Function(tblReportTechnique) tblReportTechnique.TechniqueDsc).FirstOrDefault()
                Case GetType(tblReportTechniqueCategory)
                    Return Ctx.tblReportTechniqueCategories.Where(Function(tblReportTechniqueCategory) tblReportTechniqueCategory.ReportTechniqueCategory = RecordID).Select(Function(tblReportTechniqueCategory) tblReportTechniqueCategory.CategoryDsc).FirstOrDefault()
                Case GetType(tblEmployee)
                    Return GetContactName(Ctx, RecordID)
                Case GetType(tblEthnicGroup)
                    Return Ctx.tblEthnicGroups.Where(Function(tblEthnicGroup) tblEthnicGroup.EthnicGroup = RecordID).Select(Function(tblEthnicGroup) tblEthnicGroup.EthnicGroupDsc).FirstOrDefault()
                Case GetType(tblExamBoard)
                    ' Exam boards are described by their name column.
                    Return Ctx.tblExamBoards.Where(Function(tblExamBoard) tblExamBoard.ExamBoard = RecordID).Select(Function(tblExamBoard) tblExamBoard.ExamBoardName).FirstOrDefault()
                Case GetType(tblExpense)
                    Return Ctx.tblExpenses.Where(Function(tblExpense) tblExpense.Expense = RecordID).Select(Function(tblExpense) tblExpense.ExpenseDsc).FirstOrDefault()
                Case GetType(tblFaculty)
                    Return Ctx.tblFaculties.Where(Function(tblFaculty) tblFaculty.Faculty = RecordID).Select(Function(tblFaculty) tblFaculty.FacultyDsc).FirstOrDefault()
                Case GetType(tblFunding)
                    Return Ctx.tblFundings.Where(Function(tblFunding) tblFunding.Funding = RecordID).Select(Function(tblFunding) tblFunding.FundingDsc).FirstOrDefault()
                Case GetType(tblGenre)
                    Return Ctx.tblGenres.Where(Function(tblGenre) tblGenre.Genre = RecordID).Select(Function(tblGenre) tblGenre.GenreDsc).FirstOrDefault()
                Case GetType(tblGroup)
                    Return GetContactName(Ctx, RecordID)
                Case GetType(tblInvoiceSet)
                    Return Ctx.tblInvoiceSets.Where(Function(tblInvoiceSet) tblInvoiceSet.InvoiceSetId = RecordID).Select(Function(tblInvoiceSet) tblInvoiceSet.InvoiceSetDsc).FirstOrDefault()
                Case GetType(tblJobRole)
                    Return Ctx.tblJobRoles.Where(Function(tblJobRole) tblJobRole.JobRole = RecordID).Select(Function(tblJobRole) tblJobRole.JobRoleDsc).FirstOrDefault()
                Case GetType(tblBusinessType)
                    Return Ctx.tblBusinessTypes.Where(Function(tblBusinessType) tblBusinessType.BusinessType = RecordID).Select(Function(tblBusinessType) tblBusinessType.BusinessTypeDsc).FirstOrDefault()
                Case GetType(tblProductGroup)
                    Return Ctx.tblProductGroups.Where(Function(tblProductGroup) tblProductGroup.ProductGroup = RecordID).Select(Function(tblProductGroup) tblProductGroup.ProductGroupDsc).FirstOrDefault()
                Case GetType(tblLeaveReason)
                    Return Ctx.tblLeaveReasons.Where(Function(tblLeaveReason) tblLeaveReason.LeaveReason = RecordID).Select(Function(tblLeaveReason) tblLeaveReason.LeaveReasonDsc).FirstOrDefault()
                Case GetType(tblLedgerCode)
                    Return Ctx.tblLedgerCodes.Where(Function(tblLedgerCode) tblLedgerCode.LedgerCodeId = RecordID).Select(Function(tblLedgerCode) tblLedgerCode.LedgerCodeDsc).FirstOrDefault()
                Case GetType(tblLiveProspectu)
                    ' Both the type and the table property use the singular form tblLiveProspectu,
                    ' and that spelling must be kept when editing this case.
                    Return Ctx.tblLiveProspectus.Where(Function(tblLiveProspectu) tblLiveProspectu.ProspectusID = RecordID).Select(Function(tblLiveProspectu) tblLiveProspectu.ProspectusDsc).FirstOrDefault()
                Case GetType(tblLoan)
                    Return Ctx.tblLoans.Where(Function(tblLoan) tblLoan.Loan = RecordID).Select(Function(tblLoan) tblLoan.LoanDsc).FirstOrDefault()
                Case GetType(tblNTC)
                    ' These two contact-backed types resolve through tblContacts, so their keys
                    ' must exist there to produce a name.
                    Return GetContactName(Ctx, RecordID)
                Case GetType(tblNTD)
                    Return GetContactName(Ctx, RecordID)
                Case GetType(tblOpportunity)
                    Return Ctx.tblOpportunities.Where(Function(tblOpportunity) tblOpportunity.Opportunity = RecordID).Select(Function(tblOpportunity) tblOpportunity.OpportunityDsc).FirstOrDefault()
                Case GetType(tblParent)
                    Return GetContactName(Ctx, RecordID)
                Case GetType(tblPayScale)
                    Return Ctx.tblPayScales.Where(Function(tblPayScale) tblPayScale.PayScale = RecordID).Select(Function(tblPayScale) tblPayScale.PayScaleDsc).FirstOrDefault()
                Case GetType(tblProduct)
                    Return Ctx.tblProducts.Where(Function(tblProduct) tblProduct.Product = RecordID).Select(Function(tblProduct) tblProduct.ProductDsc).FirstOrDefault()
                Case GetType(tblProvisionType)
                    Return Ctx.tblProvisionTypes.Where(Function(tblProvisionType) tblProvisionType.ProvisionType = RecordID).Select(Function(tblProvisionType) tblProvisionType.ProvisionTypeDsc).FirstOrDefault()
                Case GetType(tblPupil)
                    Return GetContactName(Ctx, RecordID)
                Case GetType(tblRegisterKey)
                    Return Ctx.tblRegisterKeys.Where(Function(tblRegisterKey) tblRegisterKey.RegisterKey = RecordID).Select(Function(tblRegisterKey) tblRegisterKey.RegisterKeyDsc).FirstOrDefault()
                Case GetType(tblRelationshipType)
                    Return Ctx.tblRelationshipTypes.Where(Function(tblRelationshipType) tblRelationshipType.RelationshipType = RecordID).Select(Function(tblRelationshipType) tblRelationshipType.RelationshipTypeDsc).FirstOrDefault()
                Case GetType(tblRemission)
                    Return Ctx.tblRemissions.Where(Function(tblRemission) tblRemission.Remission = RecordID).Select(Function(tblRemission) tblRemission.RemissionDsc).FirstOrDefault()
                Case GetType(tblRepairer)
                    Return GetContactName(Ctx, RecordID)
                Case GetType(tblResource)
                    ' Resources return their RefID column instead of a description column.
                    Return Ctx.tblResources.Where(Function(tblResource) tblResource.ResourceID = RecordID).Select(Function(tblResource) tblResource.RefID).FirstOrDefault()
                Case GetType(tblResourceCategory)
                    Return Ctx.tblResourceCategories.Where(Function(tblResourceCategory) tblResourceCategory.ResourceCategory = RecordID).Select(Function(tblResourceCategory) tblResourceCategory.ResourceCategoryDsc).FirstOrDefault()
                Case GetType(tblResourceGroup)
                    Return Ctx.tblResourceGroups.Where(Function(tblResourceGroup) tblResourceGroup.ResourceGroup = RecordID).Select(Function(tblResourceGroup) tblResourceGroup.ResourceGroupDsc).FirstOrDefault()
                Case GetType(tblResourceLocation)
                    Return Ctx.tblResourceLocations.Where(Function(tblResourceLocation) tblResourceLocation.ResourceLocation = RecordID).Select(Function(tblResourceLocation) tblResourceLocation.ResourceLocationDsc).FirstOrDefault()
                Case GetType(tblResourceType)
                    Return Ctx.tblResourceTypes.Where(Function(tblResourceType) tblResourceType.ResourceType = RecordID).Select(Function(tblResourceType) tblResourceType.ResourceTypeDsc).FirstOrDefault()
                Case GetType(tblSchool)
                    ' Schools are resolved as contacts. An organisation-style contact yields
                    ' ContactName, not a composed personal name.
                    Return GetContactName(Ctx, RecordID)
                Case GetType(tblSchoolType)
                    Return Ctx.tblSchoolTypes.Where(Function(tblSchoolType) tblSchoolType.SchoolType = RecordID).Select(Function(tblSchoolType) tblSchoolType.SchoolTypeDsc).FirstOrDefault()
                Case GetType(tblShare)
                    Return Ctx.tblShares.Where(Function(tblShare) tblShare.Share = RecordID).Select(Function(tblShare) tblShare.ShareDsc).FirstOrDefault()
                Case GetType(tblSponsor)
                    Return Ctx.tblSponsors.Where(Function(tblSponsor) tblSponsor.Sponsor = RecordID).Select(Function(tblSponsor) tblSponsor.SponsorDsc).FirstOrDefault()
                Case GetType(tblSubject)
                    Return Ctx.tblSubjects.Where(Function(tblSubject) tblSubject.Subject = RecordID).Select(Function(tblSubject) tblSubject.SubjectDsc).FirstOrDefault()
                Case GetType(tblSubscription)
                    ' Subscriptions are keyed by SubscriptionId and described by a column called
                    ' Name.
                    Return Ctx.tblSubscriptions.Where(Function(tblSubscription) tblSubscription.SubscriptionId = RecordID).Select(Function(tblSubscription) tblSubscription.Name).FirstOrDefault()
                Case GetType(tblSubsidy)
                    Return Ctx.tblSubsidies.Where(Function(tblSubsidy) tblSubsidy.Subsidy = RecordID).Select(Function(tblSubsidy) tblSubsidy.SubsidyDsc).FirstOrDefault()
                Case GetType(tblTaskResult)
                    Return Ctx.tblTaskResults.Where(Function(tblTaskResult) tblTaskResult.TaskResult = RecordID).Select(Function(tblTaskResult) tblTaskResult.TaskResultDsc).FirstOrDefault()
                Case GetType(tblTeacher)
                    Return GetContactName(Ctx, RecordID)
                Case GetType(tblTeacherContract)
                    Return Ctx.tblTeacherContracts.Where(Function(tblTeacherContract) tblTeacherContract.TeacherContract = RecordID).Select(Function(tblTeacherContract) tblTeacherContract.TeacherContractDsc).FirstOrDefault()
                Case GetType(tblUser)
                    ' Users resolve through the contacts table, so the user's key must be a
                    ' ContactID for a name to come back.
                    Return GetContactName(Ctx, RecordID)
                Case GetType(tblUserGroup)
                    Return Ctx.tblUserGroups.Where(Function(tblUserGroup) tblUserGroup.UserGroup = RecordID).Select(Function(tblUserGroup) tblUserGroup.UserGroupDsc).FirstOrDefault()
                Case GetType(tblVATCode)
                    ' This is the last mapped type. A new concrete IRecordCard entity needs its
                    ' own case above Case Else, or every call for that type throws.
                    Return Ctx.tblVATCodes.Where(Function(tblVATCode) tblVATCode.VATCode = RecordID).Select(Function(tblVATCode) tblVATCode.VATCodeDsc).FirstOrDefault()
                Case Else
                    ' Only concrete IRecordCard types with no case reach this point. The exception
                    ' message includes the type's name, which identifies the table that still
                    ' needs a case.
                    Throw New InvalidOperationException(String.Format("Type {0} does not have an entry in the GetRecordKey Method in DatabaseMetaData", EntityType))
            End Select
        Else
            ' Types outside the IRecordCard family produce an empty string, not Nothing. Callers
            ' can tell "not describable" apart from "describable but no row found" in the
            ' direct-table branches.
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Builds a display name for any record whose key is a ContactID. It returns an empty string
    ''' when the contact is missing, so contact-backed types never return Nothing from this path.
    ''' </summary>
    Private Shared Function GetContactName(Ctx As Entities, RecordID As Guid) As String
        ' The projection reads only the five columns needed, and FirstOrDefault makes a missing
        ' contact come back as Nothing. The Key modifier on Individual affects only the anonymous
        ' type's equality, which nothing here uses.
        Dim Result = Ctx.tblContacts.Where(Function(tblContact) tblContact.ContactID = RecordID).Select(Function(tblContact) New With {Key .Individual = tblContact.Individual, .ContactName = tblContact.ContactName, .Title = tblContact.Title, .FirstName = tblContact.FirstName, .LastName = tblContact.LastName}).FirstOrDefault()
        ' Returning an empty string here keeps the Else branch from reading members of Nothing.
        If (Result Is Nothing) Then
            Return ""
        Else
            If (Result.Individual) Then
                ' Individuals are shown as title, first name and last name separated by single
                ' spaces. For example, Title "Mr", FirstName "Sam" and LastName "Lee" give "Mr Sam
                ' Lee". String.Format writes a Nothing argument as empty text, so a missing title
                ' gives " Sam Lee" with a leading space.
                Return String.Format("{0} {1} {2}", Result.Title, Result.FirstName, Result.LastName)
            Else
                ' Organisations are shown by ContactName alone, and this returns Nothing if that
                ' column is empty in the database.
                Return Result.ContactName
            End If
        End If
    End Function

End Class
