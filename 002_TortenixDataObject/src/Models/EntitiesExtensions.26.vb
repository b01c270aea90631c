' Hands the entities linked to a given entity to an EntitiesIterator, with one shared Traverse
' method per entity type. Each method takes the entity and the visitor and calls visitor.Visit
' once for every single reference that is not Nothing, and once for every element of every
' collection that is not Nothing. Calls follow the order of the If blocks. None of these methods
' calls another Traverse method and none records which entities were already reached. Whether a
' walk goes on past the first step, and whether it stops on the many two-way links here, is up to
' the visitor.
Imports Tortenix.DataObject.Models

Namespace Models

    Partial Public Class EntitiesExtensions

        ''' <summary>
        ''' Reaches pupils and online application lines through both the Parent1 and Parent2
        ''' relationship-type collections. The entity must not be Nothing, since its members are
        ''' read without a check. An object present in both the Parent1 and Parent2 collection
        ''' reaches Visit twice, because nothing here removes duplicates.
        ''' </summary>
        Public Shared Sub TraversetblRelationshipType(entity As tblRelationshipType, visitor As EntitiesIterator)
            ' A navigation collection can be Nothing. VB's For Each over Nothing throws
            ' NullReferenceException, so each collection is tested first. An empty but non-Nothing
            ' collection simply produces no Visit calls.
            If entity.tblPupilByParent1RelationshipType IsNot Nothing Then
                For Each linked In entity.tblPupilByParent1RelationshipType
                    ' Visit should not add to or remove from the collection it came from, because
                    ' this For Each is still enumerating it.
                    visitor.Visit(linked)
                Next
            End If
            ' Parent2 links are visited only after every Parent1 link, so a visitor sees all
            ' pupils by Parent1 before any by Parent2.
            If entity.tblPupilByParent2RelationshipType IsNot Nothing Then
                For Each linked In entity.tblPupilByParent2RelationshipType
                    visitor.Visit(linked)
                Next
            End If
            ' Online application lines come after both pupil collections and keep the same
            ' Parent1-then-Parent2 order.
            If entity.tblOnlineApplicationLineByParent1RelationshipType IsNot Nothing Then
                For Each linked In entity.tblOnlineApplicationLineByParent1RelationshipType
                    visitor.Visit(linked)
                Next
            End If
            If entity.tblOnlineApplicationLineByParent2RelationshipType IsNot Nothing Then
                For Each linked In entity.tblOnlineApplicationLineByParent2RelationshipType
                    visitor.Visit(linked)
                Next
            End If
        End Sub

        ''' <summary>
        ''' Walks twenty-two collections and no single references. Example: with 2 debtor
        ''' remissions, tblDiaryPupils set to Nothing, 3 remission scales and every other collection
        ''' empty, Visit runs 5 times, the two debtor remissions first and then the three scales.
        ''' </summary>
        Public Shared Sub TraversetblRemission(entity As tblRemission, visitor As EntitiesIterator)
            If entity.tblDebtorRemissions IsNot Nothing Then
                For Each linked In entity.tblDebtorRemissions
                    visitor.Visit(linked)
                Next
            End If
            If entity.tblDiaryPupils IsNot Nothing Then
                For Each linked In entity.tblDiaryPupils
                    visitor.Visit(linked)
                Next
            End If
            ' Several targets here have a "ByRemission" and a "ByPayerRemission" collection. Each
            ' is enumerated on its own, so a row listed in both reaches Visit once from each.
            If entity.tblGroupMemberBillingPeriodByRemission IsNot Nothing Then
                For Each linked In entity.tblGroupMemberBillingPeriodByRemission
                    visitor.Visit(linked)
                Next
            End If
            If entity.tblGroupMemberBillingPeriodByPayerRemission IsNot Nothing Then
                For Each linked In entity.tblGroupMemberBillingPeriodByPayerRemission
                    visitor.Visit(linked)
                Next
            End If
            If entity.tblGroupWaitingLists IsNot Nothing Then
                For Each linked In entity.tblGroupWaitingLists
                    visitor.Visit(linked)
                Next
            End If
            If entity.tblOnlineTuitions IsNot Nothing Then
                For Each linked In entity.tblOnlineTuitions
                    visitor.Visit(linked)
                Next
            End If
            ' For pupil applications the payer collection comes before the non-payer one, the
            ' reverse of the billing-period pairs around it. Keep this order if callers depend on
            ' the sequence of visits.
            If entity.tblPupilApplicationByPayerTuitionRemission IsNot Nothing Then
                For Each linked In entity.tblPupilApplicationByPayerTuitionRemission
                    visitor.Visit(linked)
                Next
            End If
            If entity.tblPupilApplicationByTuitionRemission IsNot Nothing Then
                For Each linked In entity.tblPupilApplicationByTuitionRemission
                    visitor.Visit(linked)
                Next
            End If
            If entity.tblPupilBillingPeriodByRemission IsNot Nothing Then
                For Each linked In entity.tblPupilBillingPeriodByRemission
                    visitor.Visit(linked)
                Next
            End If
            If entity.tblPupilBillingPeriodByPayerRemission IsNot Nothing Then
                For Each linked In entity.tblPupilBillingPeriodByPayerRemission
                    visitor.Visit(linked)
                Next
            End If
            If entity.tblPupilTuitions IsNot Nothing Then
                For Each linked In entity.tblPupilTuitions
                    visitor.Visit(linked)
                Next
            End If
            If entity.tblPupilWaitingLists IsNot Nothing Then
                For Each linked In entity.tblPupilWaitingLists
                    visitor.Visit(linked)
                Next
            End If
            ' Remission scales point back here through their single tblRemission reference (see
            ' TraversetblRemissionScale). A visitor that follows links in both directions can
            ' bounce between the two types unless it tracks what it has seen.
            If entity.tblRemissionScales IsNot Nothing Then
                For Each linked In entity.tblRemissionScales
                    visitor.Visit(linked)
                Next
            End If
            If entity.tblResourceApplicationByPayerRemission IsNot Nothing Then
                For Each linked In entity.tblResourceApplicationByPayerRemission
                    visitor.Visit(linked)
                Next
            End If
            If entity.tblResourceApplicationByRemission IsNot Nothing Then
                For Each linked In entity.tblResourceApplicationByRemission
                    visitor.Visit(linked)
                Next
            End If
            If entity.tblResourceHireLoanBillingPeriodByRemission IsNot Nothing Then
                For Each linked In entity.tblResourceHireLoanBillingPeriodByRemission
                    visitor.Visit(linked)
                Next
            End If
            If entity.tblResourceHireLoanBillingPeriodByPayerRemission IsNot Nothing Then
                For Each linked In entity.tblResourceHireLoanBillingPeriodByPayerRemission
                    visitor.Visit(linked)
                Next
            End If
            ' The subscription application collections use the "RemissionID" suffix rather than
            ' "Remission", but they are handled the same way.
            If entity.tblSubscriptionApplicationByRemissionID IsNot Nothing Then
                For Each linked In entity.tblSubscriptionApplicationByRemissionID
                    visitor.Visit(linked)
                Next
            End If
            If entity.tblSubscriptionApplicationByPayerRemissionID IsNot Nothing Then
                For Each linked In entity.tblSubscriptionApplicationByPayerRemissionID
                    visitor.Visit(linked)
                Next
            End If
            If entity.tblSubscriptionMemberBillingPeriodByRemission IsNot Nothing Then
                For Each linked In entity.tblSubscriptionMemberBillingPeriodByRemission
                    visitor.Visit(linked)
                Next
            End If
            If entity.tblSubscriptionMemberBillingPeriodByPayerRemission IsNot Nothing Then
                For Each linked In entity.tblSubscriptionMemberBillingPeriodByPayerRemission
                    visitor.Visit(linked)
                Next
            End If
            ' Online application lines are the last group visited for a remission, after every
            ' billing-period and application collection.
            If entity.tblOnlineApplicationLines IsNot Nothing Then
                For Each linked In entity.tblOnlineApplicationLines
                    visitor.Visit(linked)
                Next
            End If
        End Sub

        ''' <summary>
        ''' Has one single reference and no collections, so Visit runs at most once. Its target
        ''' lists this scale in tblRemissionScales, which makes the two-way link mentioned above.
        ''' </summary>
        Public Shared Sub TraversetblRemissionScale(entity As tblRemissionScale, visitor As EntitiesIterator)
            If entity.tblRemission IsNot Nothing Then
                visitor.Visit(entity.tblRemission)
            End If
        End Sub

        ''' <summary>
        ''' The contact is visited before any repairs. Each tblResourceRepair links back here
        ''' through tblRepairer (see TraversetblResourceRepair).
        ''' </summary>
        Public Shared Sub TraversetblRepairer(entity As tblRepairer, visitor As EntitiesIterator)
            If entity.tblContact IsNot Nothing Then
                visitor.Visit(entity.tblContact)
            End If
            If entity.tblResourceRepairs IsNot Nothing Then
                For Each linked In entity.tblResourceRepairs
                    visitor.Visit(linked)
                Next
            End If
        End Sub

        ''' <summary>
        ''' Category first, then the discipline-comment links. The category in turn lists this
        ''' comment in tblReportComments, so the pair forms a loop.
        ''' </summary>
        Public Shared Sub TraversetblReportComment(entity As tblReportComment, visitor As EntitiesIterator)
            If entity.tblReportCommentCategory IsNot Nothing Then
                visitor.Visit(entity.tblReportCommentCategory)
            End If
            If entity.tblReportDisciplineComments IsNot Nothing Then
                For Each linked In entity.tblReportDisciplineComments
                    visitor.Visit(linked)
                Next
            End If
        End Sub

        ''' <summary>
        ''' Visits each comment in the category. Those comments refer back to the category.
        ''' </summary>
        Public Shared Sub TraversetblReportCommentCategory(entity As tblReportCommentCategory, visitor As EntitiesIterator)
            If entity.tblReportComments IsNot Nothing Then
                For Each linked In entity.tblReportComments
                    visitor.Visit(linked)
                Next
            End If
        End Sub

        ''' <summary>
        ''' Visits activities, then discipline comments, then discipline techniques. Only
        ''' collections are walked here, and none of them is shared with another group.
        ''' </summary>
        Public Shared Sub TraversetblReportDiscipline(entity As tblReportDiscipline, visitor As EntitiesIterator)
            If entity.tblActivities IsNot Nothing Then
                For Each linked In entity.tblActivities
                    visitor.Visit(linked)
                Next
            End If
            If entity.tblReportDisciplineComments IsNot Nothing Then
                For Each linked In entity.tblReportDisciplineComments
                    visitor.Visit(linked)
                Next
            End If
            If entity.tblReportDisciplineTechniques IsNot Nothing Then
                For Each linked In entity.tblReportDisciplineTechniques
                    visitor.Visit(linked)
                Next
            End If
        End Sub

        ''' <summary>
        ''' A link entity holding two single references, discipline first and then comment. It makes
        ''' at most two Visit calls. Both targets list link entities of this type in their
        ''' tblReportDisciplineComments collections.
        ''' </summary>
        Public Shared Sub TraversetblReportDisciplineComment(entity As tblReportDisciplineComment, visitor As EntitiesIterator)
            If entity.tblReportDiscipline IsNot Nothing Then
                visitor.Visit(entity.tblReportDiscipline)
            End If
            If entity.tblReportComment IsNot Nothing Then
                visitor.Visit(entity.tblReportComment)
            End If
        End Sub

        ''' <summary>
        ''' Besides its two single references (discipline, technique), this link also owns the pupil
        ''' provision levels recorded against it, and those are visited last.
        ''' </summary>
        Public Shared Sub TraversetblReportDisciplineTechnique(entity As tblReportDisciplineTechnique, visitor As EntitiesIterator)
            If entity.tblReportDiscipline IsNot Nothing Then
                visitor.Visit(entity.tblReportDiscipline)
            End If
            If entity.tblReportTechnique IsNot Nothing Then
                visitor.Visit(entity.tblReportTechnique)
            End If
            ' Each tblReportPupilProvisionLevel refers back to this technique link through
            ' tblReportDisciplineTechnique.
            If entity.tblReportPupilProvisionLevels IsNot Nothing Then
                For Each linked In entity.tblReportPupilProvisionLevels
                    visitor.Visit(linked)
                Next
            End If
        End Sub

        ''' <summary>
        ''' A level is reached from both provision levels and technique levels. Both collections are
        ''' visited, provision levels first.
        ''' </summary>
        Public Shared Sub TraversetblReportLevel(entity As tblReportLevel, visitor As EntitiesIterator)
            If entity.tblReportPupilProvisionLevels IsNot Nothing Then
                For Each linked In entity.tblReportPupilProvisionLevels
                    visitor.Visit(linked)
                Next
            End If
            If entity.tblReportTechniqueLevels IsNot Nothing Then
                For Each linked In entity.tblReportTechniqueLevels
                    visitor.Visit(linked)
                Next
            End If
        End Sub

        ''' <summary>
        ''' Only single references: pupil provision, discipline technique and level, at most three
        ''' Visit calls. It appears in the collections of both the technique link and the level.
        ''' </summary>
        Public Shared Sub TraversetblReportPupilProvisionLevel(entity As tblReportPupilProvisionLevel, visitor As EntitiesIterator)
            If entity.tblPupilProvision IsNot Nothing Then
                visitor.Visit(entity.tblPupilProvision)
            End If
            If entity.tblReportDisciplineTechnique IsNot Nothing Then
                visitor.Visit(entity.tblReportDisciplineTechnique)
            End If
            If entity.tblReportLevel IsNot Nothing Then
                visitor.Visit(entity.tblReportLevel)
            End If
        End Sub

        ''' <summary>
        ''' Collections and a single reference are interleaved here: discipline techniques, then the
        ''' category, then technique levels. A visitor relying on order must allow for that.
        ''' </summary>
        Public Shared Sub TraversetblReportTechnique(entity As tblReportTechnique, visitor As EntitiesIterator)
            If entity.tblReportDisciplineTechniques IsNot Nothing Then
                For Each linked In entity.tblReportDisciplineTechniques
                    visitor.Visit(linked)
                Next
            End If
            If entity.tblReportTechniqueCategory IsNot Nothing Then
                visitor.Visit(entity.tblReportTechniqueCategory)
            End If
            If entity.tblReportTechniqueLevels IsNot Nothing Then
                For Each linked In entity.tblReportTechniqueLevels
                    visitor.Visit(linked)
                Next
            End If
        End Sub

        ''' <summary>
        ''' Visits the techniques of the category. Each tblReportTechnique points back through
        ''' tblReportTechniqueCategory.
        ''' </summary>
        Public Shared Sub TraversetblReportTechniqueCategory(entity As tblReportTechniqueCategory, visitor As EntitiesIterator)
            If entity.tblReportTechniques IsNot Nothing Then
                For Each linked In entity.tblReportTechniques
                    visitor.Visit(linked)
                Next
            End If
        End Sub

        ''' <summary>
        ''' Level is visited before technique, the reverse of the parameter-like order in
        ''' TraversetblReportDisciplineTechnique.
        ''' </summary>
        Public Shared Sub TraversetblReportTechniqueLevel(entity As tblReportTechniqueLevel, visitor As EntitiesIterator)
            If entity.tblReportLevel IsNot Nothing Then
                visitor.Visit(entity.tblReportLevel)
            End If
            If entity.tblReportTechnique IsNot Nothing Then
                visitor.Visit(entity.tblReportTechnique)
            End If
        End Sub

        ''' <summary>
        ''' Both single references (location, type) come before the two collections. With location
        ''' set, type Nothing, 2 assignments and 1 repair, Visit runs 4 times: the location, the two
        ''' assignments, then the repair.
        ''' </summary>
        Public Shared Sub TraversetblResource(entity As tblResource, visitor As EntitiesIterator)
            If entity.tblResourceLocation IsNot Nothing Then
                visitor.Visit(entity.tblResourceLocation)
            End If
            If entity.tblResourceType IsNot Nothing Then
                visitor.Visit(entity.tblResourceType)
            End If
            If entity.tblResourceHireLoanAssignments IsNot Nothing Then
                For Each linked In entity.tblResourceHireLoanAssignments
                    visitor.Visit(linked)
                Next
            End If
            If entity.tblResourceRepairs IsNot Nothing Then
                For Each linked In entity.tblResourceRepairs
                    visitor.Visit(linked)
                Next
            End If
        End Sub

        ''' <summary>
        ''' Fifteen single references and no collections, so one call makes between zero and fifteen
        ''' Visit calls. Unlike TraversetblResourceHireLoanBillingPeriod, the payer remission here
        ''' is visited before the plain remission.
        ''' </summary>
        Public Shared Sub TraversetblResourceApplication(entity As tblResourceApplication, visitor As EntitiesIterator)
            If entity.tblBillingType IsNot Nothing Then
                visitor.Visit(entity.tblBillingType)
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
            If entity.tblPayslip IsNot Nothing Then
                visitor.Visit(entity.tblPayslip)
            End If
            If entity.tblResourceGroup IsNot Nothing Then
                visitor.Visit(entity.tblResourceGroup)
            End If
            If entity.tblResourceHireLoan IsNot Nothing Then
                visitor.Visit(entity.tblResourceHireLoan)
            End If
            If entity.tblSubsidy IsNot Nothing Then
                visitor.Visit(entity.tblSubsidy)
            End If
            If entity.tblActivityRate IsNot Nothing Then
                visitor.Visit(entity.tblActivityRate)
            End If
            If entity.tblInvoiceSet IsNot Nothing Then
                visitor.Visit(entity.tblInvoiceSet)
            End If
            If entity.tblContact IsNot Nothing Then
                visitor.Visit(entity.tblContact)
            End If
            If entity.tblPupil IsNot Nothing Then
                visitor.Visit(entity.tblPupil)
            End If
            If entity.tblDebtor IsNot Nothing Then
                visitor.Visit(entity.tblDebtor)
            End If
            ' If both remission references hold the same object, it reaches Visit twice, because
            ' each reference is checked and visited on its own.
            If entity.tblRemissionByPayerRemission IsNot Nothing Then
                visitor.Visit(entity.tblRemissionByPayerRemission)
            End If
            If entity.tblRemissionByRemission IsNot Nothing Then
                visitor.Visit(entity.tblRemissionByRemission)
            End If
        End Sub

        Public Shared Sub TraversetblResourceCategory(entity As tblResourceCategory, visitor As EntitiesIterator)
            If entity.tblResourceGroups IsNot Nothing Then
                For Each linked In entity.tblResourceGroups
                    visitor.Visit(linked)
                Next
            End If
        End Sub

        ''' <summary>
        ''' Mixes single references and collections across eleven checks. The visiting order is
        ''' department, ledger code, online tuition lines, pupil applications, resource
        ''' applications, category, VAT code, resource types, activity rate, then the two
        ''' waiting-list collections.
        ''' </summary>
        Public Shared Sub TraversetblResourceGroup(entity As tblResourceGroup, visitor As EntitiesIterator)
            If entity.tblDepartment IsNot Nothing Then
                visitor.Visit(entity.tblDepartment)
            End If
            If entity.tblLedgerCode IsNot Nothing Then
                visitor.Visit(entity.tblLedgerCode)
            End If
            If entity.tblOnlineTuitionLines IsNot Nothing Then
                For Each linked In entity.tblOnlineTuitionLines
                    visitor.Visit(linked)
                Next
            End If
            If entity.tblPupilApplications IsNot Nothing Then
                For Each linked In entity.tblPupilApplications
                    visitor.Visit(linked)
                Next
            End If
            If entity.tblResourceApplications IsNot Nothing Then
                For Each linked In entity.tblResourceApplications
                    visitor.Visit(linked)
                Next
            End If
            If entity.tblResourceCategory IsNot Nothing Then
                visitor.Visit(entity.tblResourceCategory)
            End If
            If entity.tblVATCode IsNot Nothing Then
                visitor.Visit(entity.tblVATCode)
            End If
            ' The resource types of this group point back through their tblResourceGroup reference
            ' (see TraversetblResourceType).
            If entity.tblResourceTypes IsNot Nothing Then
                For Each linked In entity.tblResourceTypes
                    visitor.Visit(linked)
                Next
            End If
            If entity.tblActivityRate IsNot Nothing Then
                visitor.Visit(entity.tblActivityRate)
            End If
            If entity.tblGroupWaitingLists IsNot Nothing Then
                For Each linked In entity.tblGroupWaitingLists
                    visitor.Visit(linked)
                Next
            End If
            If entity.tblPupilWaitingLists IsNot Nothing Then
                For Each linked In entity.tblPupilWaitingLists
                    visitor.Visit(linked)
                Next
            End If
        End Sub

        ''' <summary>
        ''' The billing type comes first. Then five collections are walked, and then contact,
        ''' teacher, pupil and debtor are visited as single references last.
        ''' </summary>
        Public Shared Sub TraversetblResourceHireLoan(entity As tblResourceHireLoan, visitor As EntitiesIterator)
            If entity.tblBillingType IsNot Nothing Then
                visitor.Visit(entity.tblBillingType)
            End If
            If entity.tblGroupMembers IsNot Nothing Then
                For Each linked In entity.tblGroupMembers
                    visitor.Visit(linked)
                Next
            End If
            If entity.tblPupilPaths IsNot Nothing Then
                For Each linked In entity.tblPupilPaths
                    visitor.Visit(linked)
                Next
            End If
            If entity.tblPupilTuitions IsNot Nothing Then
                For Each linked In entity.tblPupilTuitions
                    visitor.Visit(linked)
                Next
            End If
            If entity.tblResourceApplications IsNot Nothing Then
                For Each linked In entity.tblResourceApplications
                    visitor.Visit(linked)
                Next
            End If
            ' Requirements are the last collection. Each requirement refers back through
            ' tblResourceHireLoan (see TraversetblResourceHireLoanRequirement).
            If entity.tblResourceHireLoanRequirements IsNot Nothing Then
                For Each linked In entity.tblResourceHireLoanRequirements
                    visitor.Visit(linked)
                Next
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
            If entity.tblDebtor IsNot Nothing Then
                visitor.Visit(entity.tblDebtor)
            End If
        End Sub

        ''' <summary>
        ''' tblResourceHireLoanAssignment1 is enumerated as a collection, while
        ''' tblResourceHireLoanAssignment2 is visited as one object. Both are visited between the
        ''' requirement and the resource.
        ''' </summary>
        Public Shared Sub TraversetblResourceHireLoanAssignment(entity As tblResourceHireLoanAssignment, visitor As EntitiesIterator)
            If entity.tblResourceHireLoanRequirement IsNot Nothing Then
                visitor.Visit(entity.tblResourceHireLoanRequirement)
            End If
            ' Every element of this collection is visited in turn. A Nothing collection is skipped
            ' like the others.
            If entity.tblResourceHireLoanAssignment1 IsNot Nothing Then
                For Each linked In entity.tblResourceHireLoanAssignment1
                    visitor.Visit(linked)
                Next
            End If
            ' A single object, not a collection, so at most one Visit call comes from this check.
            If entity.tblResourceHireLoanAssignment2 IsNot Nothing Then
                visitor.Visit(entity.tblResourceHireLoanAssignment2)
            End If
            If entity.tblResource IsNot Nothing Then
                visitor.Visit(entity.tblResource)
            End If
        End Sub

        ''' <summary>
        ''' Six single references only. The remission is visited before the payer remission, the
        ''' opposite of TraversetblResourceApplication.
        ''' </summary>
        Public Shared Sub TraversetblResourceHireLoanBillingPeriod(entity As tblResourceHireLoanBillingPeriod, visitor As EntitiesIterator)
            If entity.tblBillingPeriod IsNot Nothing Then
                visitor.Visit(entity.tblBillingPeriod)
            End If
            If entity.tblDLInvoice IsNot Nothing Then
                visitor.Visit(entity.tblDLInvoice)
            End If
            If entity.tblFunding IsNot Nothing Then
                visitor.Visit(entity.tblFunding)
            End If
            If entity.tblResourceHireLoanRequirement IsNot Nothing Then
                visitor.Visit(entity.tblResourceHireLoanRequirement)
            End If
            ' The same remission object held in both references reaches Visit twice.
            If entity.tblRemissionByRemission IsNot Nothing Then
                visitor.Visit(entity.tblRemissionByRemission)
            End If
            If entity.tblRemissionByPayerRemission IsNot Nothing Then
                visitor.Visit(entity.tblRemissionByPayerRemission)
            End If
        End Sub

        ''' <summary>
        ''' Walks up to the hire loan, then down to its assignments and billing periods, then out to
        ''' resource type and activity rate. The assignments and billing periods each refer back to
        ''' this requirement.
        ''' </summary>
        Public Shared Sub TraversetblResourceHireLoanRequirement(entity As tblResourceHireLoanRequirement, visitor As EntitiesIterator)
            If entity.tblResourceHireLoan IsNot Nothing Then
                visitor.Visit(entity.tblResourceHireLoan)
            End If
            If entity.tblResourceHireLoanAssignments IsNot Nothing Then
                For Each linked In entity.tblResourceHireLoanAssignments
                    visitor.Visit(linked)
                Next
            End If
            If entity.tblResourceHireLoanBillingPeriods IsNot Nothing Then
                For Each linked In entity.tblResourceHireLoanBillingPeriods
                    visitor.Visit(linked)
                Next
            End If
            If entity.tblResourceType IsNot Nothing Then
                visitor.Visit(entity.tblResourceType)
            End If
            If entity.tblActivityRate IsNot Nothing Then
                visitor.Visit(entity.tblActivityRate)
            End If
        End Sub

        ''' <summary>
        ''' Visits each resource at the location. Each tblResource refers back through
        ''' tblResourceLocation.
        ''' </summary>
        Public Shared Sub TraversetblResourceLocation(entity As tblResourceLocation, visitor As EntitiesIterator)
            If entity.tblResources IsNot Nothing Then
                For Each linked In entity.tblResources
                    visitor.Visit(linked)
                Next
            End If
        End Sub

        ''' <summary>
        ''' Two single references: repairer first, then resource, so Visit runs at most twice. Both
        ''' targets list repairs in their tblResourceRepairs collections.
        ''' </summary>
        Public Shared Sub TraversetblResourceRepair(entity As tblResourceRepair, visitor As EntitiesIterator)
            If entity.tblRepairer IsNot Nothing Then
                visitor.Visit(entity.tblRepairer)
            End If
            If entity.tblResource IsNot Nothing Then
                visitor.Visit(entity.tblResource)
            End If
        End Sub

        ''' <summary>
        ''' The group comes first, then requirements, then resources. A resource listed here points
        ''' back through its tblResourceType reference, which completes another two-way link.
        ''' </summary>
        Public Shared Sub TraversetblResourceType(entity As tblResourceType, visitor As EntitiesIterator)
            If entity.tblResourceGroup IsNot Nothing Then
                visitor.Visit(entity.tblResourceGroup)
            End If
            If entity.tblResourceHireLoanRequirements IsNot Nothing Then
                For Each linked In entity.tblResourceHireLoanRequirements
                    visitor.Visit(linked)
                Next
            End If
            ' Resources are the last group visited for a type. An empty collection leaves the
            ' visitor with only the group and requirement calls.
            If entity.tblResources IsNot Nothing Then
                For Each linked In entity.tblResources
                    visitor.Visit(linked)
                Next
            End If
        End Sub

    End Class

End Namespace
