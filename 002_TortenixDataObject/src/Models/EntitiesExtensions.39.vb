' Hands the related entities of one entity to a visitor. Each Shared method takes an entity of one
' type and an EntitiesParentIterator, and reads a fixed list of that entity's reference properties
' in source order. It skips any that is Nothing and calls Visit once for each remaining one.
' Methods whose list is empty have empty bodies and make no call. The class holds no fields and
' keeps no state between calls, so what happens to a visited entity, and whether the walk goes on
' from it, is up to the visitor.
Namespace Models
    Partial Public Class EntitiesExtensions

        ''' <summary>
        ''' Makes no Visit call for a tblLiveProspectu, so the visitor gets nothing from this
        ''' entity. Because the argument is never read, even a Nothing entity returns without error.
        ''' </summary>
        Public Shared Sub TraversetblLiveProspectu(entity As tblLiveProspectu, visitor As EntitiesParentIterator)
        End Sub

        ''' <summary>
        ''' Offers the visitor up to eight references of a tblLiveProspectusActivity, in this order:
        ''' activity, billing type, the owning tblLiveProspectu, the four activity-rate references,
        ''' then subject. Each is offered only when it is not Nothing. The entity itself must not be
        ''' Nothing, because the first property read would throw NullReferenceException.
        ''' </summary>
        Public Shared Sub TraversetblLiveProspectusActivity(entity As tblLiveProspectusActivity, visitor As EntitiesParentIterator)

            ' Every reference goes through the same test-then-visit pattern, so this method never
            ' passes Nothing to Visit. A reference that is Nothing is skipped silently and is not
            ' reported.
            If entity.tblActivity IsNot Nothing Then
                visitor.Visit(entity.tblActivity)
            End If
            If entity.tblBillingType IsNot Nothing Then
                visitor.Visit(entity.tblBillingType)
            End If
            If entity.tblLiveProspectu IsNot Nothing Then
                visitor.Visit(entity.tblLiveProspectu)
            End If
            ' The four activity-rate references are separate properties. If two of them point to
            ' the same object, Visit is called once for each, because nothing here removes
            ' duplicates. Example: rates 1 and 3 set to one object and rates 2 and 4 Nothing give
            ' two Visit calls with that object.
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
            If entity.tblSubject IsNot Nothing Then
                visitor.Visit(entity.tblSubject)
            End If

        End Sub

        ''' <summary>
        ''' Visits the two tblLiveUser references held by a tblLiveUser, so the visitor receives
        ''' entities of the same type as the one being traversed. This method does not recurse into
        ''' them; any further walk depends on what Visit does. Example: tblLiveUser1 set and
        ''' tblLiveUser2 Nothing give exactly one Visit call.
        ''' </summary>
        Public Shared Sub TraversetblLiveUser(entity As tblLiveUser, visitor As EntitiesParentIterator)

            If entity.tblLiveUser1 IsNot Nothing Then
                visitor.Visit(entity.tblLiveUser1)
            End If
            If entity.tblLiveUser2 IsNot Nothing Then
                visitor.Visit(entity.tblLiveUser2)
            End If

        End Sub

        ''' <summary>
        ''' No reference of a tblLoan is passed to the visitor. The body is empty, so the call has
        ''' no effect.
        ''' </summary>
        Public Shared Sub TraversetblLoan(entity As tblLoan, visitor As EntitiesParentIterator)
        End Sub

        ''' <summary>
        ''' As with tblLoan, a tblLookup produces no Visit call and its argument is never
        ''' dereferenced.
        ''' </summary>
        Public Shared Sub TraversetblLookup(entity As tblLookup, visitor As EntitiesParentIterator)
        End Sub

        ''' <summary>
        ''' The only reference offered for a tblMedia is its media type. If that is Nothing, the
        ''' method returns having made zero Visit calls.
        ''' </summary>
        Public Shared Sub TraversetblMedia(entity As tblMedia, visitor As EntitiesParentIterator)

            If entity.tblMediaType IsNot Nothing Then
                visitor.Visit(entity.tblMediaType)
            End If

        End Sub

        ''' <summary>
        ''' tblMediaType, which tblMedia above passes on, contributes no references of its own, so
        ''' this call makes no Visit.
        ''' </summary>
        Public Shared Sub TraversetblMediaType(entity As tblMediaType, visitor As EntitiesParentIterator)
        End Sub

        ''' <summary>
        ''' A tblNTC contributes only its contact. With a Nothing contact the visitor is not called
        ''' at all.
        ''' </summary>
        Public Shared Sub TraversetblNTC(entity As tblNTC, visitor As EntitiesParentIterator)

            If entity.tblContact IsNot Nothing Then
                visitor.Visit(entity.tblContact)
            End If

        End Sub

        ''' <summary>
        ''' tblNTD works like tblNTC: it has one optional contact reference, visited only when set.
        ''' </summary>
        Public Shared Sub TraversetblNTD(entity As tblNTD, visitor As EntitiesParentIterator)

            If entity.tblContact IsNot Nothing Then
                visitor.Visit(entity.tblContact)
            End If

        End Sub

        ''' <summary>
        ''' tblOfstedGrade has no references to offer, so this is a no-op. It is the grade that
        ''' tblOfstedInspection below passes on.
        ''' </summary>
        Public Shared Sub TraversetblOfstedGrade(entity As tblOfstedGrade, visitor As EntitiesParentIterator)
        End Sub

        ''' <summary>
        ''' Offers the school first and the grade second. A visitor that records call order sees
        ''' them in that sequence, so swapping the two blocks changes what it observes.
        ''' </summary>
        Public Shared Sub TraversetblOfstedInspection(entity As tblOfstedInspection, visitor As EntitiesParentIterator)

            If entity.tblSchool IsNot Nothing Then
                visitor.Visit(entity.tblSchool)
            End If
            If entity.tblOfstedGrade IsNot Nothing Then
                visitor.Visit(entity.tblOfstedGrade)
            End If

        End Sub

        ''' <summary>
        ''' The body is empty, so a tblOnlineApplication gives the visitor nothing. By contrast,
        ''' tblOnlineApplicationLine below does pass its tblOnlineApplication on.
        ''' </summary>
        Public Shared Sub TraversetblOnlineApplication(entity As tblOnlineApplication, visitor As EntitiesParentIterator)
        End Sub

        ''' <summary>
        ''' Visits the event add-on and then the owning application line of a
        ''' tblOnlineApplicationAddOn, skipping either one if it is Nothing.
        ''' </summary>
        Public Shared Sub TraversetblOnlineApplicationAddOn(entity As tblOnlineApplicationAddOn, visitor As EntitiesParentIterator)

            If entity.tblEventAddOn IsNot Nothing Then
                visitor.Visit(entity.tblEventAddOn)
            End If
            If entity.tblOnlineApplicationLine IsNot Nothing Then
                visitor.Visit(entity.tblOnlineApplicationLine)
            End If

        End Sub

        ''' <summary>
        ''' Offers up to fourteen references of a tblOnlineApplicationLine. Each is tested
        ''' separately, so the number of Visit calls equals the number of references that are set,
        ''' from zero to fourteen. Example: with only tblContact and tblSchool set, Visit runs
        ''' twice, contact first, because the If blocks run in source order.
        ''' </summary>
        Public Shared Sub TraversetblOnlineApplicationLine(entity As tblOnlineApplicationLine, visitor As EntitiesParentIterator)

            If entity.tblActivity IsNot Nothing Then
                visitor.Visit(entity.tblActivity)
            End If
            If entity.tblActivityRate IsNot Nothing Then
                visitor.Visit(entity.tblActivityRate)
            End If
            If entity.tblAssessment IsNot Nothing Then
                visitor.Visit(entity.tblAssessment)
            End If
            If entity.tblBillingType IsNot Nothing Then
                visitor.Visit(entity.tblBillingType)
            End If
            If entity.tblContact IsNot Nothing Then
                visitor.Visit(entity.tblContact)
            End If
            If entity.tblEventInterestSource IsNot Nothing Then
                visitor.Visit(entity.tblEventInterestSource)
            End If
            If entity.tblEventSchedule IsNot Nothing Then
                visitor.Visit(entity.tblEventSchedule)
            End If
            ' The line passes on its tblLiveProspectusActivity, whose own traversal method above
            ' lists a tblLiveProspectu in turn. Whether that second step is taken depends on the
            ' visitor.
            If entity.tblLiveProspectusActivity IsNot Nothing Then
                visitor.Visit(entity.tblLiveProspectusActivity)
            End If
            If entity.tblOnlineApplication IsNot Nothing Then
                visitor.Visit(entity.tblOnlineApplication)
            End If
            ' The two relationship-type references are independent. Both are visited even when
            ' they hold the same object, which gives two Visit calls with one instance.
            If entity.tblRelationshipTypeByParent1RelationshipType IsNot Nothing Then
                visitor.Visit(entity.tblRelationshipTypeByParent1RelationshipType)
            End If
            If entity.tblRelationshipTypeByParent2RelationshipType IsNot Nothing Then
                visitor.Visit(entity.tblRelationshipTypeByParent2RelationshipType)
            End If
            If entity.tblRemission IsNot Nothing Then
                visitor.Visit(entity.tblRemission)
            End If
            If entity.tblSchool IsNot Nothing Then
                visitor.Visit(entity.tblSchool)
            End If
            If entity.tblSubject IsNot Nothing Then
                visitor.Visit(entity.tblSubject)
            End If

        End Sub

        ''' <summary>
        ''' tblOnlineApplicationLineConsent contributes nothing. The call returns at once and never
        ''' reads the entity.
        ''' </summary>
        Public Shared Sub TraversetblOnlineApplicationLineConsent(entity As tblOnlineApplicationLineConsent, visitor As EntitiesParentIterator)
        End Sub

        ''' <summary>
        ''' Offers the billing type, invoice, debtor and remission of a tblOnlineTuition, in that
        ''' order, each only when set. A Nothing entity throws NullReferenceException on the first
        ''' property read.
        ''' </summary>
        Public Shared Sub TraversetblOnlineTuition(entity As tblOnlineTuition, visitor As EntitiesParentIterator)

            If entity.tblBillingType IsNot Nothing Then
                visitor.Visit(entity.tblBillingType)
            End If
            If entity.tblDLInvoice IsNot Nothing Then
                visitor.Visit(entity.tblDLInvoice)
            End If
            If entity.tblDebtor IsNot Nothing Then
                visitor.Visit(entity.tblDebtor)
            End If
            If entity.tblRemission IsNot Nothing Then
                visitor.Visit(entity.tblRemission)
            End If

        End Sub

        ''' <summary>
        ''' Offers up to eleven references of a tblOnlineTuitionLine, including the parent
        ''' tblOnlineTuition handled by the method above. Example: a line with tblOnlineTuition,
        ''' tblPupil and tblContact set produces three Visit calls in the order tuition, contact,
        ''' pupil. The order follows the If blocks, not the order in which the references were
        ''' assigned.
        ''' </summary>
        Public Shared Sub TraversetblOnlineTuitionLine(entity As tblOnlineTuitionLine, visitor As EntitiesParentIterator)

            If entity.tblActivity IsNot Nothing Then
                visitor.Visit(entity.tblActivity)
            End If
            If entity.tblActivityPlan IsNot Nothing Then
                visitor.Visit(entity.tblActivityPlan)
            End If
            If entity.tblEthnicGroup IsNot Nothing Then
                visitor.Visit(entity.tblEthnicGroup)
            End If
            If entity.tblFunding IsNot Nothing Then
                visitor.Visit(entity.tblFunding)
            End If
            If entity.tblOnlineTuition IsNot Nothing Then
                visitor.Visit(entity.tblOnlineTuition)
            End If
            If entity.tblProspectu IsNot Nothing Then
                visitor.Visit(entity.tblProspectu)
            End If
            If entity.tblResourceGroup IsNot Nothing Then
                visitor.Visit(entity.tblResourceGroup)
            End If
            If entity.tblActivityRate IsNot Nothing Then
                visitor.Visit(entity.tblActivityRate)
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

        End Sub

        ''' <summary>
        ''' A tblOpportunity holds two contact references, one by contact ID and one by account ID.
        ''' Both are visited when set, so the same contact reaches the visitor twice if both point
        ''' to it.
        ''' </summary>
        Public Shared Sub TraversetblOpportunity(entity As tblOpportunity, visitor As EntitiesParentIterator)

            If entity.tblDepartment IsNot Nothing Then
                visitor.Visit(entity.tblDepartment)
            End If
            If entity.tblContactByContactID IsNot Nothing Then
                visitor.Visit(entity.tblContactByContactID)
            End If
            If entity.tblContactByAccountID IsNot Nothing Then
                visitor.Visit(entity.tblContactByAccountID)
            End If
            If entity.tblUser IsNot Nothing Then
                visitor.Visit(entity.tblUser)
            End If

        End Sub

        ''' <summary>
        ''' Visits the parent opportunity before the product of a tblOpportunityLine. Each is
        ''' optional and is skipped when Nothing.
        ''' </summary>
        Public Shared Sub TraversetblOpportunityLine(entity As tblOpportunityLine, visitor As EntitiesParentIterator)

            If entity.tblOpportunity IsNot Nothing Then
                visitor.Visit(entity.tblOpportunity)
            End If
            If entity.tblProduct IsNot Nothing Then
                visitor.Visit(entity.tblProduct)
            End If

        End Sub

        ''' <summary>
        ''' Offers the department and three expense references of a tblParameterAccounting. The
        ''' three expense properties are visited separately, in the order bank charges, interest
        ''' paid, interest received.
        ''' </summary>
        Public Shared Sub TraversetblParameterAccounting(entity As tblParameterAccounting, visitor As EntitiesParentIterator)

            If entity.tblDepartment IsNot Nothing Then
                visitor.Visit(entity.tblDepartment)
            End If
            If entity.tblExpenseByBankChargesExp IsNot Nothing Then
                visitor.Visit(entity.tblExpenseByBankChargesExp)
            End If
            If entity.tblExpenseByBankInterestPaidExp IsNot Nothing Then
                visitor.Visit(entity.tblExpenseByBankInterestPaidExp)
            End If
            If entity.tblExpenseByBankInterestReceivedExp IsNot Nothing Then
                visitor.Visit(entity.tblExpenseByBankInterestReceivedExp)
            End If

        End Sub

        ''' <summary>
        ''' tblParameterEducation has no reference that this method passes on; the body is empty.
        ''' </summary>
        Public Shared Sub TraversetblParameterEducation(entity As tblParameterEducation, visitor As EntitiesParentIterator)
        End Sub

        ''' <summary>
        ''' The only reference offered for a tblParameterEvent is its billing type.
        ''' </summary>
        Public Shared Sub TraversetblParameterEvent(entity As tblParameterEvent, visitor As EntitiesParentIterator)

            If entity.tblBillingType IsNot Nothing Then
                visitor.Visit(entity.tblBillingType)
            End If

        End Sub

        ''' <summary>
        ''' Offers the bank, billing type and department of a tblParameterFinance, then its two
        ''' ledger-code references. The two ledger codes are separate properties, each visited on
        ''' its own when set, for zero to five calls in total.
        ''' </summary>
        Public Shared Sub TraversetblParameterFinance(entity As tblParameterFinance, visitor As EntitiesParentIterator)

            If entity.tblBank IsNot Nothing Then
                visitor.Visit(entity.tblBank)
            End If
            If entity.tblBillingType IsNot Nothing Then
                visitor.Visit(entity.tblBillingType)
            End If
            If entity.tblDepartment IsNot Nothing Then
                visitor.Visit(entity.tblDepartment)
            End If
            If entity.tblLedgerCodeByDefaultLedgerCodeForHires IsNot Nothing Then
                visitor.Visit(entity.tblLedgerCodeByDefaultLedgerCodeForHires)
            End If
            If entity.tblLedgerCodeByDDLedgerCodeID IsNot Nothing Then
                visitor.Visit(entity.tblLedgerCodeByDDLedgerCodeID)
            End If

        End Sub

        ''' <summary>
        ''' Only the provision type of a tblParameterPortal reaches the visitor.
        ''' </summary>
        Public Shared Sub TraversetblParameterPortal(entity As tblParameterPortal, visitor As EntitiesParentIterator)

            If entity.tblProvisionType IsNot Nothing Then
                visitor.Visit(entity.tblProvisionType)
            End If

        End Sub

        ''' <summary>
        ''' A tblParent passes on its contact alone, and only when that contact is set.
        ''' </summary>
        Public Shared Sub TraversetblParent(entity As tblParent, visitor As EntitiesParentIterator)

            If entity.tblContact IsNot Nothing Then
                visitor.Visit(entity.tblContact)
            End If

        End Sub

        ''' <summary>
        ''' tblPayScale has no references here, so no Visit call is made.
        ''' </summary>
        Public Shared Sub TraversetblPayScale(entity As tblPayScale, visitor As EntitiesParentIterator)
        End Sub

        ''' <summary>
        ''' Visits the parent tblPayScale of a tblPayScalePoint. The pay scale's own method makes no
        ''' further call.
        ''' </summary>
        Public Shared Sub TraversetblPayScalePoint(entity As tblPayScalePoint, visitor As EntitiesParentIterator)

            If entity.tblPayScale IsNot Nothing Then
                visitor.Visit(entity.tblPayScale)
            End If

        End Sub

        ''' <summary>
        ''' Only the bank of a tblPayslip is offered to the visitor.
        ''' </summary>
        Public Shared Sub TraversetblPayslip(entity As tblPayslip, visitor As EntitiesParentIterator)

            If entity.tblBank IsNot Nothing Then
                visitor.Visit(entity.tblBank)
            End If

        End Sub

        ''' <summary>
        ''' Offers the billing type, payslip, invoice set and debtor of a tblPayslipLine, in that
        ''' order. Missing ones are skipped, so a line with only a payslip yields one call.
        ''' </summary>
        Public Shared Sub TraversetblPayslipLine(entity As tblPayslipLine, visitor As EntitiesParentIterator)

            If entity.tblBillingType IsNot Nothing Then
                visitor.Visit(entity.tblBillingType)
            End If
            If entity.tblPayslip IsNot Nothing Then
                visitor.Visit(entity.tblPayslip)
            End If
            If entity.tblInvoiceSet IsNot Nothing Then
                visitor.Visit(entity.tblInvoiceSet)
            End If
            If entity.tblDebtor IsNot Nothing Then
                visitor.Visit(entity.tblDebtor)
            End If

        End Sub

        ''' <summary>
        ''' Visits the ledger code and then the parent tblPayslipLine of a tblPayslipSubLine. With
        ''' the methods above, sub line, line and payslip form a path of parent references, but this
        ''' method takes only the first step.
        ''' </summary>
        Public Shared Sub TraversetblPayslipSubLine(entity As tblPayslipSubLine, visitor As EntitiesParentIterator)

            If entity.tblLedgerCode IsNot Nothing Then
                visitor.Visit(entity.tblLedgerCode)
            End If
            If entity.tblPayslipLine IsNot Nothing Then
                visitor.Visit(entity.tblPayslipLine)
            End If

        End Sub

        ''' <summary>
        ''' Offers the ledger code, product group and VAT code of a tblProduct. tblProductGroup's
        ''' own method below contributes nothing.
        ''' </summary>
        Public Shared Sub TraversetblProduct(entity As tblProduct, visitor As EntitiesParentIterator)

            If entity.tblLedgerCode IsNot Nothing Then
                visitor.Visit(entity.tblLedgerCode)
            End If
            If entity.tblProductGroup IsNot Nothing Then
                visitor.Visit(entity.tblProductGroup)
            End If
            If entity.tblVATCode IsNot Nothing Then
                visitor.Visit(entity.tblVATCode)
            End If

        End Sub

        ''' <summary>
        ''' The body is empty: a tblProductGroup has no references passed on.
        ''' </summary>
        Public Shared Sub TraversetblProductGroup(entity As tblProductGroup, visitor As EntitiesParentIterator)
        End Sub

        ''' <summary>
        ''' Offers up to nine references of a tblProspectu: activity, billing type, provision type,
        ''' the four activity-rate references, contact and teacher. As in the
        ''' live-prospectus-activity method, the four rate references are visited independently, so
        ''' a rate object shared by several of them reaches Visit several times.
        ''' </summary>
        Public Shared Sub TraversetblProspectu(entity As tblProspectu, visitor As EntitiesParentIterator)

            If entity.tblActivity IsNot Nothing Then
                visitor.Visit(entity.tblActivity)
            End If
            If entity.tblBillingType IsNot Nothing Then
                visitor.Visit(entity.tblBillingType)
            End If
            If entity.tblProvisionType IsNot Nothing Then
                visitor.Visit(entity.tblProvisionType)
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
            If entity.tblTeacher IsNot Nothing Then
                visitor.Visit(entity.tblTeacher)
            End If

        End Sub

        ''' <summary>
        ''' Visits the activity plan, provision period and venue room of a tblProvision. A Nothing
        ''' entity throws NullReferenceException at the first property read.
        ''' </summary>
        Public Shared Sub TraversetblProvision(entity As tblProvision, visitor As EntitiesParentIterator)

            If entity.tblActivityPlan IsNot Nothing Then
                visitor.Visit(entity.tblActivityPlan)
            End If
            If entity.tblProvisionPeriod IsNot Nothing Then
                visitor.Visit(entity.tblProvisionPeriod)
            End If
            If entity.tblVenueRoom IsNot Nothing Then
                visitor.Visit(entity.tblVenueRoom)
            End If

        End Sub

        ''' <summary>
        ''' A tblProvisionPeriod passes on only its provision type, when that is set.
        ''' </summary>
        Public Shared Sub TraversetblProvisionPeriod(entity As tblProvisionPeriod, visitor As EntitiesParentIterator)

            If entity.tblProvisionType IsNot Nothing Then
                visitor.Visit(entity.tblProvisionType)
            End If

        End Sub

        ''' <summary>
        ''' No Visit call is made for a tblProvisionType, although several methods in this class
        ''' pass one on.
        ''' </summary>
        Public Shared Sub TraversetblProvisionType(entity As tblProvisionType, visitor As EntitiesParentIterator)
        End Sub

        ''' <summary>
        ''' Offers the contact and the user of a tblPublishError. Either may be Nothing, and is then
        ''' skipped.
        ''' </summary>
        Public Shared Sub TraversetblPublishError(entity As tblPublishError, visitor As EntitiesParentIterator)

            If entity.tblContact IsNot Nothing Then
                visitor.Visit(entity.tblContact)
            End If
            If entity.tblUser IsNot Nothing Then
                visitor.Visit(entity.tblUser)
            End If

        End Sub

        ''' <summary>
        ''' Offers up to seven references of a tblPupil: contact, ethnic group, funding, the two
        ''' parent records and their two relationship types.
        ''' </summary>
        Public Shared Sub TraversetblPupil(entity As tblPupil, visitor As EntitiesParentIterator)

            If entity.tblContact IsNot Nothing Then
                visitor.Visit(entity.tblContact)
            End If
            If entity.tblEthnicGroup IsNot Nothing Then
                visitor.Visit(entity.tblEthnicGroup)
            End If
            If entity.tblFunding IsNot Nothing Then
                visitor.Visit(entity.tblFunding)
            End If
            ' Parent 1 and parent 2 are separate tblParent references, each visited on its own.
            ' Their relationship types come later, so the visitor sees parent 1, parent 2,
            ' relationship 1, relationship 2.
            If entity.tblParentByParent1ContactID IsNot Nothing Then
                visitor.Visit(entity.tblParentByParent1ContactID)
            End If
            If entity.tblParentByParent2ContactID IsNot Nothing Then
                visitor.Visit(entity.tblParentByParent2ContactID)
            End If
            If entity.tblRelationshipTypeByParent1RelationshipType IsNot Nothing Then
                visitor.Visit(entity.tblRelationshipTypeByParent1RelationshipType)
            End If
            If entity.tblRelationshipTypeByParent2RelationshipType IsNot Nothing Then
                visitor.Visit(entity.tblRelationshipTypeByParent2RelationshipType)
            End If

        End Sub

        ''' <summary>
        ''' Offers up to seventeen references of a tblPupilApplication, each tested on its own, so
        ''' the number of Visit calls is the number that are set. Example: an application with
        ''' pupil, contact and debtor set gives three calls, in the order contact, pupil, debtor, as
        ''' the If blocks run.
        ''' </summary>
        Public Shared Sub TraversetblPupilApplication(entity As tblPupilApplication, visitor As EntitiesParentIterator)

            If entity.tblActivityPlan IsNot Nothing Then
                visitor.Visit(entity.tblActivityPlan)
            End If
            If entity.tblAssessment IsNot Nothing Then
                visitor.Visit(entity.tblAssessment)
            End If
            If entity.tblCoachRoute IsNot Nothing Then
                visitor.Visit(entity.tblCoachRoute)
            End If
            If entity.tblCoachRouteStop IsNot Nothing Then
                visitor.Visit(entity.tblCoachRouteStop)
            End If
            If entity.tblDLInvoice IsNot Nothing Then
                visitor.Visit(entity.tblDLInvoice)
            End If
            If entity.tblPayslip IsNot Nothing Then
                visitor.Visit(entity.tblPayslip)
            End If
            If entity.tblPupilTuition IsNot Nothing Then
                visitor.Visit(entity.tblPupilTuition)
            End If
            If entity.tblResourceGroup IsNot Nothing Then
                visitor.Visit(entity.tblResourceGroup)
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
            If entity.tblTeacher IsNot Nothing Then
                visitor.Visit(entity.tblTeacher)
            End If
            If entity.tblPupil IsNot Nothing Then
                visitor.Visit(entity.tblPupil)
            End If
            If entity.tblDebtor IsNot Nothing Then
                visitor.Visit(entity.tblDebtor)
            End If
            ' The two remission references are distinct properties of one type. Both are visited
            ' when set, with the payer tuition remission first.
            If entity.tblRemissionByPayerTuitionRemission IsNot Nothing Then
                visitor.Visit(entity.tblRemissionByPayerTuitionRemission)
            End If
            If entity.tblRemissionByTuitionRemission IsNot Nothing Then
                visitor.Visit(entity.tblRemissionByTuitionRemission)
            End If
            If entity.tblSubject IsNot Nothing Then
                visitor.Visit(entity.tblSubject)
            End If

        End Sub

        ''' <summary>
        ''' Visits the diary venue, the tuition detail and the register key of a tblPupilAttendance,
        ''' skipping any that is Nothing.
        ''' </summary>
        Public Shared Sub TraversetblPupilAttendance(entity As tblPupilAttendance, visitor As EntitiesParentIterator)

            If entity.tblDiaryVenue IsNot Nothing Then
                visitor.Visit(entity.tblDiaryVenue)
            End If
            If entity.tblPupilTuitionDetail IsNot Nothing Then
                visitor.Visit(entity.tblPupilTuitionDetail)
            End If
            If entity.tblRegisterKey IsNot Nothing Then
                visitor.Visit(entity.tblRegisterKey)
            End If

        End Sub

        ''' <summary>
        ''' Offers up to eleven references of a tblPupilBillingPeriod. Both the invoice references
        ''' and the remission references come as pairs of separate properties, and each member of a
        ''' pair is visited on its own. So one invoice used for both the invoice and the
        ''' subsidy-invoice slots produces two Visit calls.
        ''' </summary>
        Public Shared Sub TraversetblPupilBillingPeriod(entity As tblPupilBillingPeriod, visitor As EntitiesParentIterator)

            If entity.tblActivityRate IsNot Nothing Then
                visitor.Visit(entity.tblActivityRate)
            End If
            If entity.tblBillingPeriod IsNot Nothing Then
                visitor.Visit(entity.tblBillingPeriod)
            End If
            If entity.tblDLInvoiceByInvoiceTransID IsNot Nothing Then
                visitor.Visit(entity.tblDLInvoiceByInvoiceTransID)
            End If
            If entity.tblDLInvoiceBySubsidyInvoiceTransID IsNot Nothing Then
                visitor.Visit(entity.tblDLInvoiceBySubsidyInvoiceTransID)
            End If
            If entity.tblFunding IsNot Nothing Then
                visitor.Visit(entity.tblFunding)
            End If
            If entity.tblInternalBilling IsNot Nothing Then
                visitor.Visit(entity.tblInternalBilling)
            End If
            If entity.tblPupilTuition IsNot Nothing Then
                visitor.Visit(entity.tblPupilTuition)
            End If
            If entity.tblSubsidy IsNot Nothing Then
                visitor.Visit(entity.tblSubsidy)
            End If
            If entity.tblDebtor IsNot Nothing Then
                visitor.Visit(entity.tblDebtor)
            End If
            ' Here the remission is visited before the payer remission, the reverse of the order
            ' used for tblPupilApplication above. A visitor that depends on order must allow for
            ' both.
            If entity.tblRemissionByRemission IsNot Nothing Then
                visitor.Visit(entity.tblRemissionByRemission)
            End If
            If entity.tblRemissionByPayerRemission IsNot Nothing Then
                visitor.Visit(entity.tblRemissionByPayerRemission)
            End If

        End Sub

        ''' <summary>
        ''' A tblPupilCourseTuition offers only its parent tblPupilTuition.
        ''' </summary>
        Public Shared Sub TraversetblPupilCourseTuition(entity As tblPupilCourseTuition, visitor As EntitiesParentIterator)

            If entity.tblPupilTuition IsNot Nothing Then
                visitor.Visit(entity.tblPupilTuition)
            End If

        End Sub

        ''' <summary>
        ''' Visits the leave reason, resource hire loan and pupil of a tblPupilPath, in that order,
        ''' each only when set.
        ''' </summary>
        Public Shared Sub TraversetblPupilPath(entity As tblPupilPath, visitor As EntitiesParentIterator)

            If entity.tblLeaveReason IsNot Nothing Then
                visitor.Visit(entity.tblLeaveReason)
            End If
            If entity.tblResourceHireLoan IsNot Nothing Then
                visitor.Visit(entity.tblResourceHireLoan)
            End If
            If entity.tblPupil IsNot Nothing Then
                visitor.Visit(entity.tblPupil)
            End If

        End Sub

        ''' <summary>
        ''' Offers the assessment, provision, tuition detail, contact, teacher and subject of a
        ''' tblPupilProvision, giving zero to six Visit calls.
        ''' </summary>
        Public Shared Sub TraversetblPupilProvision(entity As tblPupilProvision, visitor As EntitiesParentIterator)

            If entity.tblAssessment IsNot Nothing Then
                visitor.Visit(entity.tblAssessment)
            End If
            If entity.tblProvision IsNot Nothing Then
                visitor.Visit(entity.tblProvision)
            End If
            If entity.tblPupilTuitionDetail IsNot Nothing Then
                visitor.Visit(entity.tblPupilTuitionDetail)
            End If
            If entity.tblContact IsNot Nothing Then
                visitor.Visit(entity.tblContact)
            End If
            If entity.tblTeacher IsNot Nothing Then
                visitor.Visit(entity.tblTeacher)
            End If
            If entity.tblSubject IsNot Nothing Then
                visitor.Visit(entity.tblSubject)
            End If

        End Sub

        ''' <summary>
        ''' A tblPupilSchool links a school and a pupil. Both are offered, school first.
        ''' </summary>
        Public Shared Sub TraversetblPupilSchool(entity As tblPupilSchool, visitor As EntitiesParentIterator)

            If entity.tblSchool IsNot Nothing Then
                visitor.Visit(entity.tblSchool)
            End If
            If entity.tblPupil IsNot Nothing Then
                visitor.Visit(entity.tblPupil)
            End If

        End Sub

        ''' <summary>
        ''' Offers up to eleven references of a tblPupilTuition, from billing type to remission,
        ''' each tested on its own. Example: a tuition with only pupil and debtor set yields two
        ''' calls, pupil then debtor.
        ''' </summary>
        Public Shared Sub TraversetblPupilTuition(entity As tblPupilTuition, visitor As EntitiesParentIterator)

            If entity.tblBillingType IsNot Nothing Then
                visitor.Visit(entity.tblBillingType)
            End If
            If entity.tblCoachRoute IsNot Nothing Then
                visitor.Visit(entity.tblCoachRoute)
            End If
            If entity.tblCoachRouteStop IsNot Nothing Then
                visitor.Visit(entity.tblCoachRouteStop)
            End If
            If entity.tblLeaveReason IsNot Nothing Then
                visitor.Visit(entity.tblLeaveReason)
            End If
            ' tblOnlineTuitionLine has its own traversal method above that also lists a tblPupil.
            ' These methods keep no record of what was visited, so avoiding repeats is left to the
            ' visitor.
            If entity.tblOnlineTuitionLine IsNot Nothing Then
                visitor.Visit(entity.tblOnlineTuitionLine)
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
            If entity.tblPupil IsNot Nothing Then
                visitor.Visit(entity.tblPupil)
            End If
            If entity.tblDebtor IsNot Nothing Then
                visitor.Visit(entity.tblDebtor)
            End If
            If entity.tblRemission IsNot Nothing Then
                visitor.Visit(entity.tblRemission)
            End If

        End Sub

        ''' <summary>
        ''' Offers up to nine references of a tblPupilTuitionCredit, from billing type to debtor.
        ''' Each Nothing reference is skipped, and the rest are visited in source order.
        ''' </summary>
        Public Shared Sub TraversetblPupilTuitionCredit(entity As tblPupilTuitionCredit, visitor As EntitiesParentIterator)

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
            If entity.tblLedgerCode IsNot Nothing Then
                visitor.Visit(entity.tblLedgerCode)
            End If
            If entity.tblPayslipLine IsNot Nothing Then
                visitor.Visit(entity.tblPayslipLine)
            End If
            If entity.tblActivityRate IsNot Nothing Then
                visitor.Visit(entity.tblActivityRate)
            End If
            If entity.tblPupil IsNot Nothing Then
                visitor.Visit(entity.tblPupil)
            End If
            If entity.tblDebtor IsNot Nothing Then
                visitor.Visit(entity.tblDebtor)
            End If

        End Sub

        ''' <summary>
        ''' Visits the activity plan and then the parent tblPupilTuition of a tblPupilTuitionDetail.
        ''' </summary>
        Public Shared Sub TraversetblPupilTuitionDetail(entity As tblPupilTuitionDetail, visitor As EntitiesParentIterator)

            If entity.tblActivityPlan IsNot Nothing Then
                visitor.Visit(entity.tblActivityPlan)
            End If
            If entity.tblPupilTuition IsNot Nothing Then
                visitor.Visit(entity.tblPupilTuition)
            End If

        End Sub

        ''' <summary>
        ''' Offers up to fourteen references of a tblPupilWaitingList, ending with its
        ''' tblOnlineApplicationLine. Example: an entry with only tblPupil and
        ''' tblOnlineApplicationLine set produces two Visit calls, pupil first, because the line's
        ''' block comes last.
        ''' </summary>
        Public Shared Sub TraversetblPupilWaitingList(entity As tblPupilWaitingList, visitor As EntitiesParentIterator)

            If entity.tblActivity IsNot Nothing Then
                visitor.Visit(entity.tblActivity)
            End If
            If entity.tblActivityRate IsNot Nothing Then
                visitor.Visit(entity.tblActivityRate)
            End If
            If entity.tblAssessment IsNot Nothing Then
                visitor.Visit(entity.tblAssessment)
            End If
            If entity.tblBillingType IsNot Nothing Then
                visitor.Visit(entity.tblBillingType)
            End If
            If entity.tblContact IsNot Nothing Then
                visitor.Visit(entity.tblContact)
            End If
            If entity.tblPupilTuition IsNot Nothing Then
                visitor.Visit(entity.tblPupilTuition)
            End If
            If entity.tblResourceGroup IsNot Nothing Then
                visitor.Visit(entity.tblResourceGroup)
            End If
            If entity.tblSubsidy IsNot Nothing Then
                visitor.Visit(entity.tblSubsidy)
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
            If entity.tblRemission IsNot Nothing Then
                visitor.Visit(entity.tblRemission)
            End If
            If entity.tblSubject IsNot Nothing Then
                visitor.Visit(entity.tblSubject)
            End If
            If entity.tblOnlineApplicationLine IsNot Nothing Then
                visitor.Visit(entity.tblOnlineApplicationLine)
            End If

        End Sub

        ''' <summary>
        ''' Offers the invoice and then the opportunity of a tblQuote.
        ''' </summary>
        Public Shared Sub TraversetblQuote(entity As tblQuote, visitor As EntitiesParentIterator)

            If entity.tblDLInvoice IsNot Nothing Then
                visitor.Visit(entity.tblDLInvoice)
            End If
            If entity.tblOpportunity IsNot Nothing Then
                visitor.Visit(entity.tblOpportunity)
            End If

        End Sub

        ''' <summary>
        ''' Visits the product before the parent tblQuote of a tblQuoteLine. This is the reverse of
        ''' tblOpportunityLine, which visits its parent first.
        ''' </summary>
        Public Shared Sub TraversetblQuoteLine(entity As tblQuoteLine, visitor As EntitiesParentIterator)

            If entity.tblProduct IsNot Nothing Then
                visitor.Visit(entity.tblProduct)
            End If
            If entity.tblQuote IsNot Nothing Then
                visitor.Visit(entity.tblQuote)
            End If

        End Sub

        ''' <summary>
        ''' tblRegisterKey, which tblPupilAttendance above passes on, contributes nothing further
        ''' here.
        ''' </summary>
        Public Shared Sub TraversetblRegisterKey(entity As tblRegisterKey, visitor As EntitiesParentIterator)
        End Sub

        ''' <summary>
        ''' tblRelationshipType has an empty body, so a call for it makes no Visit.
        ''' </summary>
        Public Shared Sub TraversetblRelationshipType(entity As tblRelationshipType, visitor As EntitiesParentIterator)
        End Sub

        ''' <summary>
        ''' Many methods here pass on a tblRemission, but it lists no references of its own, so this
        ''' call does nothing.
        ''' </summary>
        Public Shared Sub TraversetblRemission(entity As tblRemission, visitor As EntitiesParentIterator)
        End Sub

        ''' <summary>
        ''' A tblRemissionScale offers only its tblRemission.
        ''' </summary>
        Public Shared Sub TraversetblRemissionScale(entity As tblRemissionScale, visitor As EntitiesParentIterator)

            If entity.tblRemission IsNot Nothing Then
                visitor.Visit(entity.tblRemission)
            End If

        End Sub

        ''' <summary>
        ''' Only the contact of a tblRepairer is visited.
        ''' </summary>
        Public Shared Sub TraversetblRepairer(entity As tblRepairer, visitor As EntitiesParentIterator)

            If entity.tblContact IsNot Nothing Then
                visitor.Visit(entity.tblContact)
            End If

        End Sub

        ''' <summary>
        ''' A tblReportComment passes on its category, whose own method below is empty.
        ''' </summary>
        Public Shared Sub TraversetblReportComment(entity As tblReportComment, visitor As EntitiesParentIterator)

            If entity.tblReportCommentCategory IsNot Nothing Then
                visitor.Visit(entity.tblReportCommentCategory)
            End If

        End Sub

        ''' <summary>
        ''' The body is empty for tblReportCommentCategory, so no references reach the visitor.
        ''' </summary>
        Public Shared Sub TraversetblReportCommentCategory(entity As tblReportCommentCategory, visitor As EntitiesParentIterator)
        End Sub

        ''' <summary>
        ''' tblReportDiscipline offers nothing; the comment and technique link types below refer to
        ''' it.
        ''' </summary>
        Public Shared Sub TraversetblReportDiscipline(entity As tblReportDiscipline, visitor As EntitiesParentIterator)
        End Sub

        ''' <summary>
        ''' Visits the discipline and then the comment joined by a tblReportDisciplineComment. Both
        ''' are optional and are skipped when Nothing.
        ''' </summary>
        Public Shared Sub TraversetblReportDisciplineComment(entity As tblReportDisciplineComment, visitor As EntitiesParentIterator)

            If entity.tblReportDiscipline IsNot Nothing Then
                visitor.Visit(entity.tblReportDiscipline)
            End If
            If entity.tblReportComment IsNot Nothing Then
                visitor.Visit(entity.tblReportComment)
            End If

        End Sub

        ''' <summary>
        ''' Like the discipline-comment link, a tblReportDisciplineTechnique offers its discipline
        ''' first and its technique second.
        ''' </summary>
        Public Shared Sub TraversetblReportDisciplineTechnique(entity As tblReportDisciplineTechnique, visitor As EntitiesParentIterator)

            If entity.tblReportDiscipline IsNot Nothing Then
                visitor.Visit(entity.tblReportDiscipline)
            End If
            If entity.tblReportTechnique IsNot Nothing Then
                visitor.Visit(entity.tblReportTechnique)
            End If

        End Sub

        ''' <summary>
        ''' tblReportLevel makes no Visit call.
        ''' </summary>
        Public Shared Sub TraversetblReportLevel(entity As tblReportLevel, visitor As EntitiesParentIterator)
        End Sub

        ''' <summary>
        ''' Offers the pupil provision, discipline technique and level of a
        ''' tblReportPupilProvisionLevel, giving up to three calls in that order.
        ''' </summary>
        Public Shared Sub TraversetblReportPupilProvisionLevel(entity As tblReportPupilProvisionLevel, visitor As EntitiesParentIterator)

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
        ''' Only the category of a tblReportTechnique is offered.
        ''' </summary>
        Public Shared Sub TraversetblReportTechnique(entity As tblReportTechnique, visitor As EntitiesParentIterator)

            If entity.tblReportTechniqueCategory IsNot Nothing Then
                visitor.Visit(entity.tblReportTechniqueCategory)
            End If

        End Sub

        ''' <summary>
        ''' The body is empty for tblReportTechniqueCategory, so no Visit call is made.
        ''' </summary>
        Public Shared Sub TraversetblReportTechniqueCategory(entity As tblReportTechniqueCategory, visitor As EntitiesParentIterator)
        End Sub

        ''' <summary>
        ''' Visits the level before the technique of a tblReportTechniqueLevel. In
        ''' tblReportPupilProvisionLevel above, the level comes last instead.
        ''' </summary>
        Public Shared Sub TraversetblReportTechniqueLevel(entity As tblReportTechniqueLevel, visitor As EntitiesParentIterator)

            If entity.tblReportLevel IsNot Nothing Then
                visitor.Visit(entity.tblReportLevel)
            End If
            If entity.tblReportTechnique IsNot Nothing Then
                visitor.Visit(entity.tblReportTechnique)
            End If

        End Sub

        ''' <summary>
        ''' Offers the location and type of a tblResource. The location's method below is empty,
        ''' while tblResourceType passes on a resource group.
        ''' </summary>
        Public Shared Sub TraversetblResource(entity As tblResource, visitor As EntitiesParentIterator)

            If entity.tblResourceLocation IsNot Nothing Then
                visitor.Visit(entity.tblResourceLocation)
            End If
            If entity.tblResourceType IsNot Nothing Then
                visitor.Visit(entity.tblResourceType)
            End If

        End Sub

        ''' <summary>
        ''' Offers up to fifteen references of a tblResourceApplication, each tested separately.
        ''' Example: with only the debtor and both remissions set, three calls follow: debtor, payer
        ''' remission, remission.
        ''' </summary>
        Public Shared Sub TraversetblResourceApplication(entity As tblResourceApplication, visitor As EntitiesParentIterator)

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
            If entity.tblRemissionByPayerRemission IsNot Nothing Then
                visitor.Visit(entity.tblRemissionByPayerRemission)
            End If
            If entity.tblRemissionByRemission IsNot Nothing Then
                visitor.Visit(entity.tblRemissionByRemission)
            End If

        End Sub

        ''' <summary>
        ''' tblResourceCategory contributes no references.
        ''' </summary>
        Public Shared Sub TraversetblResourceCategory(entity As tblResourceCategory, visitor As EntitiesParentIterator)
        End Sub

        ''' <summary>
        ''' Offers the department, ledger code, category, VAT code and activity rate of a
        ''' tblResourceGroup, each tested separately.
        ''' </summary>
        Public Shared Sub TraversetblResourceGroup(entity As tblResourceGroup, visitor As EntitiesParentIterator)

            If entity.tblDepartment IsNot Nothing Then
                visitor.Visit(entity.tblDepartment)
            End If
            If entity.tblLedgerCode IsNot Nothing Then
                visitor.Visit(entity.tblLedgerCode)
            End If
            If entity.tblResourceCategory IsNot Nothing Then
                visitor.Visit(entity.tblResourceCategory)
            End If
            If entity.tblVATCode IsNot Nothing Then
                visitor.Visit(entity.tblVATCode)
            End If
            If entity.tblActivityRate IsNot Nothing Then
                visitor.Visit(entity.tblActivityRate)
            End If

        End Sub

        ''' <summary>
        ''' Offers the billing type, contact, teacher, pupil and debtor of a tblResourceHireLoan,
        ''' skipping any that is Nothing.
        ''' </summary>
        Public Shared Sub TraversetblResourceHireLoan(entity As tblResourceHireLoan, visitor As EntitiesParentIterator)

            If entity.tblBillingType IsNot Nothing Then
                visitor.Visit(entity.tblBillingType)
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
        ''' Visits the requirement, tblResourceHireLoanAssignment2 and resource of a
        ''' tblResourceHireLoanAssignment. The second reference has the same type as the entity
        ''' being traversed. This method visits it once and does not follow it, so any walk through
        ''' a chain of such assignments is driven by the visitor.
        ''' </summary>
        Public Shared Sub TraversetblResourceHireLoanAssignment(entity As tblResourceHireLoanAssignment, visitor As EntitiesParentIterator)

            If entity.tblResourceHireLoanRequirement IsNot Nothing Then
                visitor.Visit(entity.tblResourceHireLoanRequirement)
            End If
            If entity.tblResourceHireLoanAssignment2 IsNot Nothing Then
                visitor.Visit(entity.tblResourceHireLoanAssignment2)
            End If
            If entity.tblResource IsNot Nothing Then
                visitor.Visit(entity.tblResource)
            End If

        End Sub

        ''' <summary>
        ''' Offers the billing period, invoice, funding and requirement of a
        ''' tblResourceHireLoanBillingPeriod, then its two remission references. As in
        ''' tblPupilBillingPeriod, the remission is visited before the payer remission.
        ''' </summary>
        Public Shared Sub TraversetblResourceHireLoanBillingPeriod(entity As tblResourceHireLoanBillingPeriod, visitor As EntitiesParentIterator)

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
            If entity.tblRemissionByRemission IsNot Nothing Then
                visitor.Visit(entity.tblRemissionByRemission)
            End If
            If entity.tblRemissionByPayerRemission IsNot Nothing Then
                visitor.Visit(entity.tblRemissionByPayerRemission)
            End If

        End Sub

        ''' <summary>
        ''' Visits the hire loan, resource type and activity rate of a
        ''' tblResourceHireLoanRequirement, for up to three calls.
        ''' </summary>
        Public Shared Sub TraversetblResourceHireLoanRequirement(entity As tblResourceHireLoanRequirement, visitor As EntitiesParentIterator)

            If entity.tblResourceHireLoan IsNot Nothing Then
                visitor.Visit(entity.tblResourceHireLoan)
            End If
            If entity.tblResourceType IsNot Nothing Then
                visitor.Visit(entity.tblResourceType)
            End If
            If entity.tblActivityRate IsNot Nothing Then
                visitor.Visit(entity.tblActivityRate)
            End If

        End Sub

        ''' <summary>
        ''' tblResourceLocation has an empty body.
        ''' </summary>
        Public Shared Sub TraversetblResourceLocation(entity As tblResourceLocation, visitor As EntitiesParentIterator)
        End Sub

        ''' <summary>
        ''' Offers the repairer and then the resource of a tblResourceRepair.
        ''' </summary>
        Public Shared Sub TraversetblResourceRepair(entity As tblResourceRepair, visitor As EntitiesParentIterator)

            If entity.tblRepairer IsNot Nothing Then
                visitor.Visit(entity.tblRepairer)
            End If
            If entity.tblResource IsNot Nothing Then
                visitor.Visit(entity.tblResource)
            End If

        End Sub

        ''' <summary>
        ''' A tblResourceType offers only its resource group.
        ''' </summary>
        Public Shared Sub TraversetblResourceType(entity As tblResourceType, visitor As EntitiesParentIterator)

            If entity.tblResourceGroup IsNot Nothing Then
                visitor.Visit(entity.tblResourceGroup)
            End If

        End Sub

        ''' <summary>
        ''' Visits the bank and then the debtor of a tblReturnedReceipt.
        ''' </summary>
        Public Shared Sub TraversetblReturnedReceipt(entity As tblReturnedReceipt, visitor As EntitiesParentIterator)

            If entity.tblBank IsNot Nothing Then
                visitor.Visit(entity.tblBank)
            End If
            If entity.tblDebtor IsNot Nothing Then
                visitor.Visit(entity.tblDebtor)
            End If

        End Sub

        ''' <summary>
        ''' A tblSchedule passes on only its provision.
        ''' </summary>
        Public Shared Sub TraversetblSchedule(entity As tblSchedule, visitor As EntitiesParentIterator)

            If entity.tblProvision IsNot Nothing Then
                visitor.Visit(entity.tblProvision)
            End If

        End Sub

        ''' <summary>
        ''' Offers up to eleven references of a tblSchool. The last four are contact references that
        ''' differ only in which ID they come from.
        ''' </summary>
        Public Shared Sub TraversetblSchool(entity As tblSchool, visitor As EntitiesParentIterator)

            If entity.tblAllocHour IsNot Nothing Then
                visitor.Visit(entity.tblAllocHour)
            End If
            If entity.tblArea IsNot Nothing Then
                visitor.Visit(entity.tblArea)
            End If
            If entity.tblDepartment IsNot Nothing Then
                visitor.Visit(entity.tblDepartment)
            End If
            If entity.tblFunding IsNot Nothing Then
                visitor.Visit(entity.tblFunding)
            End If
            If entity.tblLiveProspectu IsNot Nothing Then
                visitor.Visit(entity.tblLiveProspectu)
            End If
            If entity.tblProvisionType IsNot Nothing Then
                visitor.Visit(entity.tblProvisionType)
            End If
            If entity.tblSchoolType IsNot Nothing Then
                visitor.Visit(entity.tblSchoolType)
            End If
            ' The four contact references are visited independently, in the order school, primary,
            ' secondary, third, so a contact filling two slots is visited twice. Example: primary
            ' and secondary both set to one contact and the others Nothing give two calls with the
            ' same object.
            If entity.tblContactBySchoolID IsNot Nothing Then
                visitor.Visit(entity.tblContactBySchoolID)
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

        End Sub

    End Class

End Namespace
