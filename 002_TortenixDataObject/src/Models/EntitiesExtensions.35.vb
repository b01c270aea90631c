' Walks one level down the entity graph: each Traverse method takes one entity and passes every
' item of that entity's child collections, one at a time, to the visitor's Visit method. The
' collections are checked in a fixed order written into each method. A collection property that is
' Nothing is skipped, so only the collections that exist contribute items. The methods keep no
' state and never call one another; they only read the entity's collections and hand items to the
' EntitiesChildIterator the caller supplies. Entity types with nothing to walk get an empty
' method, so calling one of those does nothing.
Namespace Models

    Partial Public Class EntitiesExtensions

        ''' <summary>
        ''' Visits a tblPupilTuition's children from six collections in the written order: diary
        ''' pupils, applications, course tuitions, tuition details, waiting lists, then billing
        ''' periods. Example: 2 diary pupils, Nothing for applications, an empty course-tuition
        ''' collection and 1 tuition detail give three Visit calls, the two diary pupils first and
        ''' then the detail. Passing Nothing as the entity throws NullReferenceException at the
        ''' first property read.
        ''' </summary>
        Public Shared Sub TraversetblPupilTuition(ByVal entity As tblPupilTuition, ByVal visitor As EntitiesChildIterator)

            ' The IsNot Nothing guard is what lets a missing collection be skipped; without it For
            ' Each would throw on Nothing. An empty but non-Nothing collection passes the guard
            ' and loops zero times, so it is handled the same way as a missing one.
            If entity.tblDiaryPupils IsNot Nothing Then
                For Each item In entity.tblDiaryPupils
                    ' Only direct children are passed on; this loop does not look inside the
                    ' item's own collections, so grandchildren are not visited by this method.
                    visitor.Visit(item)
                Next
            End If

            If entity.tblPupilApplications IsNot Nothing Then
                For Each item In entity.tblPupilApplications
                    visitor.Visit(item)
                Next
            End If

            If entity.tblPupilCourseTuitions IsNot Nothing Then
                For Each item In entity.tblPupilCourseTuitions
                    visitor.Visit(item)
                Next
            End If

            If entity.tblPupilTuitionDetails IsNot Nothing Then
                For Each item In entity.tblPupilTuitionDetails
                    visitor.Visit(item)
                Next
            End If

            If entity.tblPupilWaitingLists IsNot Nothing Then
                For Each item In entity.tblPupilWaitingLists
                    visitor.Visit(item)
                Next
            End If

            If entity.tblPupilBillingPeriods IsNot Nothing Then
                For Each item In entity.tblPupilBillingPeriods
                    visitor.Visit(item)
                Next
            End If

        End Sub

        ''' <summary>
        ''' Has no body, so a tblPupilTuitionCredit yields no Visit calls. Because the visitor is
        ''' never touched here, even a Nothing visitor causes no error, unlike the methods that loop
        ''' over a non-empty collection.
        ''' </summary>
        Public Shared Sub TraversetblPupilTuitionCredit(ByVal entity As tblPupilTuitionCredit, ByVal visitor As EntitiesChildIterator)

        End Sub

        ''' <summary>
        ''' Visits attendances before provisions. For a detail with 4 attendances and 2 provisions
        ''' the visitor gets six calls: attendances 1 to 4, then provisions 1 and 2, each in its
        ''' collection's enumeration order.
        ''' </summary>
        Public Shared Sub TraversetblPupilTuitionDetail(ByVal entity As tblPupilTuitionDetail, ByVal visitor As EntitiesChildIterator)

            ' Each collection has its own guard, so a Nothing attendance collection still lets the
            ' provision loop run.
            If entity.tblPupilAttendances IsNot Nothing Then
                For Each item In entity.tblPupilAttendances
                    visitor.Visit(item)
                Next
            End If

            If entity.tblPupilProvisions IsNot Nothing Then
                For Each item In entity.tblPupilProvisions
                    visitor.Visit(item)
                Next
            End If

        End Sub

        ''' <summary>
        ''' Empty body: nothing is visited for a tblPupilWaitingList.
        ''' </summary>
        Public Shared Sub TraversetblPupilWaitingList(ByVal entity As tblPupilWaitingList, ByVal visitor As EntitiesChildIterator)

        End Sub

        ''' <summary>
        ''' A quote's only visited children are its quote lines. For example, 3 lines give 3 Visit
        ''' calls in the collection's order.
        ''' </summary>
        Public Shared Sub TraversetblQuote(ByVal entity As tblQuote, ByVal visitor As EntitiesChildIterator)

            If entity.tblQuoteLines IsNot Nothing Then
                For Each item In entity.tblQuoteLines
                    visitor.Visit(item)
                Next
            End If

        End Sub

        ''' <summary>
        ''' tblQuoteLine has no collection walked here, so asking for its children produces no
        ''' calls.
        ''' </summary>
        Public Shared Sub TraversetblQuoteLine(ByVal entity As tblQuoteLine, ByVal visitor As EntitiesChildIterator)

        End Sub

        ''' <summary>
        ''' Nothing here records which items were already visited. If a visitor also reaches the
        ''' same diary pupil or attendance through another parent, such as a tuition or tuition
        ''' detail, Visit is called for it again.
        ''' </summary>
        Public Shared Sub TraversetblRegisterKey(ByVal entity As tblRegisterKey, ByVal visitor As EntitiesChildIterator)

            If entity.tblDiaryPupils IsNot Nothing Then
                For Each item In entity.tblDiaryPupils
                    visitor.Visit(item)
                Next
            End If

            If entity.tblPupilAttendances IsNot Nothing Then
                For Each item In entity.tblPupilAttendances
                    visitor.Visit(item)
                Next
            End If

        End Sub

        ''' <summary>
        ''' Parent 1 and parent 2 links are kept in separate collections and walked as separate
        ''' loops: first the two pupil collections, then the two online application line
        ''' collections. No duplicate check is made, so an item present in both the parent 1 and
        ''' parent 2 collections is visited once for each.
        ''' </summary>
        Public Shared Sub TraversetblRelationshipType(ByVal entity As tblRelationshipType, ByVal visitor As EntitiesChildIterator)

            If entity.tblPupilByParent1RelationshipType IsNot Nothing Then
                For Each item In entity.tblPupilByParent1RelationshipType
                    visitor.Visit(item)
                Next
            End If

            If entity.tblPupilByParent2RelationshipType IsNot Nothing Then
                For Each item In entity.tblPupilByParent2RelationshipType
                    visitor.Visit(item)
                Next
            End If

            If entity.tblOnlineApplicationLineByParent1RelationshipType IsNot Nothing Then
                For Each item In entity.tblOnlineApplicationLineByParent1RelationshipType
                    visitor.Visit(item)
                Next
            End If

            If entity.tblOnlineApplicationLineByParent2RelationshipType IsNot Nothing Then
                For Each item In entity.tblOnlineApplicationLineByParent2RelationshipType
                    visitor.Visit(item)
                Next
            End If

        End Sub

        ''' <summary>
        ''' This is the widest walk in the file, with twenty-two collections checked in the written
        ''' order. Each Nothing collection is skipped on its own without affecting the rest. The
        ''' visitor sees every item of the first non-empty collection before any item of the next
        ''' one.
        ''' </summary>
        Public Shared Sub TraversetblRemission(ByVal entity As tblRemission, ByVal visitor As EntitiesChildIterator)

            If entity.tblDebtorRemissions IsNot Nothing Then
                For Each item In entity.tblDebtorRemissions
                    visitor.Visit(item)
                Next
            End If

            If entity.tblDiaryPupils IsNot Nothing Then
                For Each item In entity.tblDiaryPupils
                    visitor.Visit(item)
                Next
            End If

            ' Billing periods and applications are linked to a remission in two roles, plain and
            ' payer, and each role is walked as its own loop. A record that appears in both
            ' collections of a pair is visited twice.
            If entity.tblGroupMemberBillingPeriodByRemission IsNot Nothing Then
                For Each item In entity.tblGroupMemberBillingPeriodByRemission
                    visitor.Visit(item)
                Next
            End If

            If entity.tblGroupMemberBillingPeriodByPayerRemission IsNot Nothing Then
                For Each item In entity.tblGroupMemberBillingPeriodByPayerRemission
                    visitor.Visit(item)
                Next
            End If

            If entity.tblGroupWaitingLists IsNot Nothing Then
                For Each item In entity.tblGroupWaitingLists
                    visitor.Visit(item)
                Next
            End If

            If entity.tblOnlineTuitions IsNot Nothing Then
                For Each item In entity.tblOnlineTuitions
                    visitor.Visit(item)
                Next
            End If

            ' For pupil applications, and again for resource applications further down, the payer
            ' collection is walked before the plain one. For every billing-period pair the plain
            ' one comes first. The visit order follows this text exactly.
            If entity.tblPupilApplicationByPayerTuitionRemission IsNot Nothing Then
                For Each item In entity.tblPupilApplicationByPayerTuitionRemission
                    visitor.Visit(item)
                Next
            End If

            If entity.tblPupilApplicationByTuitionRemission IsNot Nothing Then
                For Each item In entity.tblPupilApplicationByTuitionRemission
                    visitor.Visit(item)
                Next
            End If

            If entity.tblPupilBillingPeriodByRemission IsNot Nothing Then
                For Each item In entity.tblPupilBillingPeriodByRemission
                    visitor.Visit(item)
                Next
            End If

            If entity.tblPupilBillingPeriodByPayerRemission IsNot Nothing Then
                For Each item In entity.tblPupilBillingPeriodByPayerRemission
                    visitor.Visit(item)
                Next
            End If

            If entity.tblPupilTuitions IsNot Nothing Then
                For Each item In entity.tblPupilTuitions
                    visitor.Visit(item)
                Next
            End If

            If entity.tblPupilWaitingLists IsNot Nothing Then
                For Each item In entity.tblPupilWaitingLists
                    visitor.Visit(item)
                Next
            End If

            If entity.tblRemissionScales IsNot Nothing Then
                For Each item In entity.tblRemissionScales
                    visitor.Visit(item)
                Next
            End If

            If entity.tblResourceApplicationByPayerRemission IsNot Nothing Then
                For Each item In entity.tblResourceApplicationByPayerRemission
                    visitor.Visit(item)
                Next
            End If

            If entity.tblResourceApplicationByRemission IsNot Nothing Then
                For Each item In entity.tblResourceApplicationByRemission
                    visitor.Visit(item)
                Next
            End If

            If entity.tblResourceHireLoanBillingPeriodByRemission IsNot Nothing Then
                For Each item In entity.tblResourceHireLoanBillingPeriodByRemission
                    visitor.Visit(item)
                Next
            End If

            If entity.tblResourceHireLoanBillingPeriodByPayerRemission IsNot Nothing Then
                For Each item In entity.tblResourceHireLoanBillingPeriodByPayerRemission
                    visitor.Visit(item)
                Next
            End If

            If entity.tblSubscriptionApplicationByRemissionID IsNot Nothing Then
                For Each item In entity.tblSubscriptionApplicationByRemissionID
                    visitor.Visit(item)
                Next
            End If

            If entity.tblSubscriptionApplicationByPayerRemissionID IsNot Nothing Then
                For Each item In entity.tblSubscriptionApplicationByPayerRemissionID
                    visitor.Visit(item)
                Next
            End If

            If entity.tblSubscriptionMemberBillingPeriodByRemission IsNot Nothing Then
                For Each item In entity.tblSubscriptionMemberBillingPeriodByRemission
                    visitor.Visit(item)
                Next
            End If

            If entity.tblSubscriptionMemberBillingPeriodByPayerRemission IsNot Nothing Then
                For Each item In entity.tblSubscriptionMemberBillingPeriodByPayerRemission
                    visitor.Visit(item)
                Next
            End If

            ' Online application lines are checked last, after all the subscription collections.
            If entity.tblOnlineApplicationLines IsNot Nothing Then
                For Each item In entity.tblOnlineApplicationLines
                    visitor.Visit(item)
                Next
            End If

        End Sub

        ''' <summary>
        ''' Empty body: a tblRemissionScale, which a remission reaches through its
        ''' tblRemissionScales, yields no children of its own.
        ''' </summary>
        Public Shared Sub TraversetblRemissionScale(ByVal entity As tblRemissionScale, ByVal visitor As EntitiesChildIterator)

        End Sub

        ''' <summary>
        ''' A repairer's resource repairs are its only visited children. tblResource walks its own
        ''' tblResourceRepairs collection separately, so a repair can be reached from either parent.
        ''' </summary>
        Public Shared Sub TraversetblRepairer(ByVal entity As tblRepairer, ByVal visitor As EntitiesChildIterator)

            If entity.tblResourceRepairs IsNot Nothing Then
                For Each item In entity.tblResourceRepairs
                    visitor.Visit(item)
                Next
            End If

        End Sub

        ''' <summary>
        ''' Each comment's discipline comments are its only children. Going from a category down to
        ''' discipline comments takes one call per level, because each method walks only one level.
        ''' </summary>
        Public Shared Sub TraversetblReportComment(ByVal entity As tblReportComment, ByVal visitor As EntitiesChildIterator)

            If entity.tblReportDisciplineComments IsNot Nothing Then
                For Each item In entity.tblReportDisciplineComments
                    visitor.Visit(item)
                Next
            End If

        End Sub

        ''' <summary>
        ''' A category yields its report comments only. Their discipline comments come from a
        ''' separate TraversetblReportComment call on each comment.
        ''' </summary>
        Public Shared Sub TraversetblReportCommentCategory(ByVal entity As tblReportCommentCategory, ByVal visitor As EntitiesChildIterator)

            If entity.tblReportComments IsNot Nothing Then
                For Each item In entity.tblReportComments
                    visitor.Visit(item)
                Next
            End If

        End Sub

        ''' <summary>
        ''' Three collections are walked in order: activities, then discipline comments, then
        ''' discipline techniques. For example, 1 activity, no comments and 2 techniques give three
        ''' calls in that order.
        ''' </summary>
        Public Shared Sub TraversetblReportDiscipline(ByVal entity As tblReportDiscipline, ByVal visitor As EntitiesChildIterator)

            If entity.tblActivities IsNot Nothing Then
                For Each item In entity.tblActivities
                    visitor.Visit(item)
                Next
            End If

            If entity.tblReportDisciplineComments IsNot Nothing Then
                For Each item In entity.tblReportDisciplineComments
                    visitor.Visit(item)
                Next
            End If

            If entity.tblReportDisciplineTechniques IsNot Nothing Then
                For Each item In entity.tblReportDisciplineTechniques
                    visitor.Visit(item)
                Next
            End If

        End Sub

        ''' <summary>
        ''' Empty body: a tblReportDisciplineComment has no children walked here.
        ''' </summary>
        Public Shared Sub TraversetblReportDisciplineComment(ByVal entity As tblReportDisciplineComment, ByVal visitor As EntitiesChildIterator)

        End Sub

        ''' <summary>
        ''' Discipline techniques lead to pupil provision levels. tblReportLevel also walks a
        ''' tblReportPupilProvisionLevels collection, so this kind of record is reachable from two
        ''' parent types.
        ''' </summary>
        Public Shared Sub TraversetblReportDisciplineTechnique(ByVal entity As tblReportDisciplineTechnique, ByVal visitor As EntitiesChildIterator)

            If entity.tblReportPupilProvisionLevels IsNot Nothing Then
                For Each item In entity.tblReportPupilProvisionLevels
                    visitor.Visit(item)
                Next
            End If

        End Sub

        ''' <summary>
        ''' Provision levels are walked before technique levels. For a level with 2 provision levels
        ''' and 3 technique levels, five Visit calls result: the two provision levels first, then
        ''' the three technique levels.
        ''' </summary>
        Public Shared Sub TraversetblReportLevel(ByVal entity As tblReportLevel, ByVal visitor As EntitiesChildIterator)

            If entity.tblReportPupilProvisionLevels IsNot Nothing Then
                For Each item In entity.tblReportPupilProvisionLevels
                    visitor.Visit(item)
                Next
            End If

            If entity.tblReportTechniqueLevels IsNot Nothing Then
                For Each item In entity.tblReportTechniqueLevels
                    visitor.Visit(item)
                Next
            End If

        End Sub

        ''' <summary>
        ''' Empty body: a tblReportPupilProvisionLevel yields no children.
        ''' </summary>
        Public Shared Sub TraversetblReportPupilProvisionLevel(ByVal entity As tblReportPupilProvisionLevel, ByVal visitor As EntitiesChildIterator)

        End Sub

        ''' <summary>
        ''' tblReportDisciplineTechniques is walked both from a technique here and from a discipline
        ''' in TraversetblReportDiscipline. A visitor starting from both parents can therefore meet
        ''' the same link twice.
        ''' </summary>
        Public Shared Sub TraversetblReportTechnique(ByVal entity As tblReportTechnique, ByVal visitor As EntitiesChildIterator)

            If entity.tblReportDisciplineTechniques IsNot Nothing Then
                For Each item In entity.tblReportDisciplineTechniques
                    visitor.Visit(item)
                Next
            End If

            If entity.tblReportTechniqueLevels IsNot Nothing Then
                For Each item In entity.tblReportTechniqueLevels
                    visitor.Visit(item)
                Next
            End If

        End Sub

        ''' <summary>
        ''' A technique category yields only its techniques. Their levels and discipline links need
        ''' a further TraversetblReportTechnique call on each technique.
        ''' </summary>
        Public Shared Sub TraversetblReportTechniqueCategory(ByVal entity As tblReportTechniqueCategory, ByVal visitor As EntitiesChildIterator)

            If entity.tblReportTechniques IsNot Nothing Then
                For Each item In entity.tblReportTechniques
                    visitor.Visit(item)
                Next
            End If

        End Sub

        ''' <summary>
        ''' Empty body: a tblReportTechniqueLevel yields no children.
        ''' </summary>
        Public Shared Sub TraversetblReportTechniqueLevel(ByVal entity As tblReportTechniqueLevel, ByVal visitor As EntitiesChildIterator)

        End Sub

        ''' <summary>
        ''' Hire/loan assignments are visited before repairs. Each guard is independent, so a
        ''' resource without assignments still has its repairs walked.
        ''' </summary>
        Public Shared Sub TraversetblResource(ByVal entity As tblResource, ByVal visitor As EntitiesChildIterator)

            If entity.tblResourceHireLoanAssignments IsNot Nothing Then
                For Each item In entity.tblResourceHireLoanAssignments
                    visitor.Visit(item)
                Next
            End If

            If entity.tblResourceRepairs IsNot Nothing Then
                For Each item In entity.tblResourceRepairs
                    visitor.Visit(item)
                Next
            End If

        End Sub

        ''' <summary>
        ''' Empty body: a tblResourceApplication yields no children.
        ''' </summary>
        Public Shared Sub TraversetblResourceApplication(ByVal entity As tblResourceApplication, ByVal visitor As EntitiesChildIterator)

        End Sub

        ''' <summary>
        ''' A category's resource groups are its only visited children.
        ''' </summary>
        Public Shared Sub TraversetblResourceCategory(ByVal entity As tblResourceCategory, ByVal visitor As EntitiesChildIterator)

            If entity.tblResourceGroups IsNot Nothing Then
                For Each item In entity.tblResourceGroups
                    visitor.Visit(item)
                Next
            End If

        End Sub

        ''' <summary>
        ''' Six collections are walked in the written order: online tuition lines, pupil
        ''' applications, resource applications, resource types, group waiting lists, pupil waiting
        ''' lists. Example: 1 tuition line, Nothing for pupil applications and 2 pupil waiting lists
        ''' give three calls, the tuition line first.
        ''' </summary>
        Public Shared Sub TraversetblResourceGroup(ByVal entity As tblResourceGroup, ByVal visitor As EntitiesChildIterator)

            If entity.tblOnlineTuitionLines IsNot Nothing Then
                For Each item In entity.tblOnlineTuitionLines
                    visitor.Visit(item)
                Next
            End If

            If entity.tblPupilApplications IsNot Nothing Then
                For Each item In entity.tblPupilApplications
                    visitor.Visit(item)
                Next
            End If

            If entity.tblResourceApplications IsNot Nothing Then
                For Each item In entity.tblResourceApplications
                    visitor.Visit(item)
                Next
            End If

            If entity.tblResourceTypes IsNot Nothing Then
                For Each item In entity.tblResourceTypes
                    visitor.Visit(item)
                Next
            End If

            If entity.tblGroupWaitingLists IsNot Nothing Then
                For Each item In entity.tblGroupWaitingLists
                    visitor.Visit(item)
                Next
            End If

            If entity.tblPupilWaitingLists IsNot Nothing Then
                For Each item In entity.tblPupilWaitingLists
                    visitor.Visit(item)
                Next
            End If

        End Sub

        ''' <summary>
        ''' Five collections are walked: group members, pupil paths, pupil tuitions, resource
        ''' applications, then the loan's requirements. All items from one collection are passed
        ''' before the next collection is checked.
        ''' </summary>
        Public Shared Sub TraversetblResourceHireLoan(ByVal entity As tblResourceHireLoan, ByVal visitor As EntitiesChildIterator)

            If entity.tblGroupMembers IsNot Nothing Then
                For Each item In entity.tblGroupMembers
                    visitor.Visit(item)
                Next
            End If

            If entity.tblPupilPaths IsNot Nothing Then
                For Each item In entity.tblPupilPaths
                    visitor.Visit(item)
                Next
            End If

            If entity.tblPupilTuitions IsNot Nothing Then
                For Each item In entity.tblPupilTuitions
                    visitor.Visit(item)
                Next
            End If

            If entity.tblResourceApplications IsNot Nothing Then
                For Each item In entity.tblResourceApplications
                    visitor.Visit(item)
                Next
            End If

            If entity.tblResourceHireLoanRequirements IsNot Nothing Then
                For Each item In entity.tblResourceHireLoanRequirements
                    visitor.Visit(item)
                Next
            End If

        End Sub

        ''' <summary>
        ''' The only collection walked is tblResourceHireLoanAssignment1 on a
        ''' tblResourceHireLoanAssignment. Each of its items goes to Visit like any other child,
        ''' with no check that it differs from the entity itself.
        ''' </summary>
        Public Shared Sub TraversetblResourceHireLoanAssignment(ByVal entity As tblResourceHireLoanAssignment, ByVal visitor As EntitiesChildIterator)

            If entity.tblResourceHireLoanAssignment1 IsNot Nothing Then
                For Each item In entity.tblResourceHireLoanAssignment1
                    visitor.Visit(item)
                Next
            End If

        End Sub

        ''' <summary>
        ''' Empty body: a tblResourceHireLoanBillingPeriod yields no children.
        ''' </summary>
        Public Shared Sub TraversetblResourceHireLoanBillingPeriod(ByVal entity As tblResourceHireLoanBillingPeriod, ByVal visitor As EntitiesChildIterator)

        End Sub

        ''' <summary>
        ''' Assignments are visited before billing periods. For a requirement with 2 assignments and
        ''' 3 periods, that gives five calls in that order.
        ''' </summary>
        Public Shared Sub TraversetblResourceHireLoanRequirement(ByVal entity As tblResourceHireLoanRequirement, ByVal visitor As EntitiesChildIterator)

            If entity.tblResourceHireLoanAssignments IsNot Nothing Then
                For Each item In entity.tblResourceHireLoanAssignments
                    visitor.Visit(item)
                Next
            End If

            If entity.tblResourceHireLoanBillingPeriods IsNot Nothing Then
                For Each item In entity.tblResourceHireLoanBillingPeriods
                    visitor.Visit(item)
                Next
            End If

        End Sub

        ''' <summary>
        ''' A location yields only its resources. Their assignments and repairs come from a separate
        ''' TraversetblResource call on each resource.
        ''' </summary>
        Public Shared Sub TraversetblResourceLocation(ByVal entity As tblResourceLocation, ByVal visitor As EntitiesChildIterator)

            If entity.tblResources IsNot Nothing Then
                For Each item In entity.tblResources
                    visitor.Visit(item)
                Next
            End If

        End Sub

        ''' <summary>
        ''' Empty body: a tblResourceRepair, reachable from both a repairer and a resource, has no
        ''' children walked here.
        ''' </summary>
        Public Shared Sub TraversetblResourceRepair(ByVal entity As tblResourceRepair, ByVal visitor As EntitiesChildIterator)

        End Sub

    End Class

End Namespace
