' Walks one step out from a given entity: each shared Traverse method takes an entity and an
' EntitiesIterator and calls visitor.Visit once for every non-Nothing single reference and once
' for every element of every non-Nothing collection that the entity exposes. None of the methods
' recurses or calls another Traverse method, so how far a walk goes, and what happens to each
' object, is decided by the visitor's Visit. Calls are made in the fixed order the If blocks are
' written, and within a collection in that collection's enumeration order. Many links exist from
' both sides, such as tblBank.tblBankCharges and tblBankCharge.tblBank, and the methods keep no
' record of what was already visited, so a visitor that follows links back must guard against
' revisiting. A Nothing entity throws NullReferenceException at the first property read, while a
' Nothing visitor throws only once a Visit call is reached.
Namespace Models
    Partial Public Class EntitiesExtensions

        ''' <summary>
        ''' For an assessment whose tblDiaryPupils holds two items, whose tblPupilApplications is
        ''' Nothing and whose tblPupilWaitingLists holds one item, with every other collection
        ''' Nothing or empty, Visit runs three times: both diary pupils in enumeration order, then
        ''' the waiting-list item.
        ''' </summary>
        Public Shared Sub TraversetblAssessment(ByVal entity As tblAssessment, ByVal visitor As EntitiesIterator)
            ' A collection that is Nothing and one that is empty give the same result, zero Visit
            ' calls; the check only keeps For Each from throwing on Nothing. Elements themselves
            ' are not checked, so a Nothing element inside a collection is passed to Visit as it
            ' is.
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

            If entity.tblPupilProvisions IsNot Nothing Then
                For Each item As tblPupilProvision In entity.tblPupilProvisions
                    visitor.Visit(item)
                Next
            End If

            ' Both this collection and the next hold tblTeacherActivity; an activity present in
            ' both is handed to Visit twice, once from each loop, because no duplicates are
            ' removed.
            If entity.tblTeacherActivityByFromAssessment IsNot Nothing Then
                For Each item As tblTeacherActivity In entity.tblTeacherActivityByFromAssessment
                    visitor.Visit(item)
                Next
            End If

            If entity.tblTeacherActivityByToAssessment IsNot Nothing Then
                For Each item As tblTeacherActivity In entity.tblTeacherActivityByToAssessment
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
        ''' The only link followed is tblVATCode, so Visit runs at most once, and an asset with no
        ''' VAT code yields no calls at all.
        ''' </summary>
        Public Shared Sub TraversetblAsset(ByVal entity As tblAsset, ByVal visitor As EntitiesIterator)
            If entity.tblVATCode IsNot Nothing Then
                visitor.Visit(entity.tblVATCode)
            End If
        End Sub

        ''' <summary>
        ''' tblAuditEntry and tblAuditEntryDetail point at each other: each detail visited here
        ''' leads back to this entry through TraversetblAuditEntryDetail, which is why a recursing
        ''' visitor needs its own visited check.
        ''' </summary>
        Public Shared Sub TraversetblAuditEntry(ByVal entity As tblAuditEntry, ByVal visitor As EntitiesIterator)
            If entity.tblAuditEntryDetails IsNot Nothing Then
                For Each item As tblAuditEntryDetail In entity.tblAuditEntryDetails
                    visitor.Visit(item)
                Next
            End If
        End Sub

        ''' <summary>
        ''' Only the parent entry is followed; the detail's siblings are reached only if the visitor
        ''' goes on to traverse that entry.
        ''' </summary>
        Public Shared Sub TraversetblAuditEntryDetail(ByVal entity As tblAuditEntryDetail, ByVal visitor As EntitiesIterator)
            If entity.tblAuditEntry IsNot Nothing Then
                visitor.Visit(entity.tblAuditEntry)
            End If
        End Sub

        ''' <summary>
        ''' Nine collections are visited first, in the order below, and the single tblContact
        ''' reference comes last; a bank with three cheques and a contact, and nothing else set,
        ''' produces four calls, the contact being the fourth.
        ''' </summary>
        Public Shared Sub TraversetblBank(ByVal entity As tblBank, ByVal visitor As EntitiesIterator)
            If entity.tblBankCharges IsNot Nothing Then
                For Each item As tblBankCharge In entity.tblBankCharges
                    visitor.Visit(item)
                Next
            End If

            If entity.tblCheques IsNot Nothing Then
                For Each item As tblCheque In entity.tblCheques
                    visitor.Visit(item)
                Next
            End If

            If entity.tblCreditTransfers IsNot Nothing Then
                For Each item As tblCreditTransfer In entity.tblCreditTransfers
                    visitor.Visit(item)
                Next
            End If

            If entity.tblDebitTransfers IsNot Nothing Then
                For Each item As tblDebitTransfer In entity.tblDebitTransfers
                    visitor.Visit(item)
                Next
            End If

            If entity.tblInterestPaids IsNot Nothing Then
                For Each item As tblInterestPaid In entity.tblInterestPaids
                    visitor.Visit(item)
                Next
            End If

            If entity.tblInterestReceiveds IsNot Nothing Then
                For Each item As tblInterestReceived In entity.tblInterestReceiveds
                    visitor.Visit(item)
                Next
            End If

            If entity.tblPayslips IsNot Nothing Then
                For Each item As tblPayslip In entity.tblPayslips
                    visitor.Visit(item)
                Next
            End If

            If entity.tblReturnedReceipts IsNot Nothing Then
                For Each item As tblReturnedReceipt In entity.tblReturnedReceipts
                    visitor.Visit(item)
                Next
            End If

            ' tblParameterFinance items are also walked from a billing type's
            ' tblParameterFinances, so the same item can reach the visitor along two separate
            ' paths.
            If entity.tblParameterFinances IsNot Nothing Then
                For Each item As tblParameterFinance In entity.tblParameterFinances
                    visitor.Visit(item)
                Next
            End If

            If entity.tblContact IsNot Nothing Then
                visitor.Visit(entity.tblContact)
            End If
        End Sub

        ''' <summary>
        ''' The charge leads straight back to its bank, the reverse of the tblBankCharges loop in
        ''' TraversetblBank.
        ''' </summary>
        Public Shared Sub TraversetblBankCharge(ByVal entity As tblBankCharge, ByVal visitor As EntitiesIterator)
            If entity.tblBank IsNot Nothing Then
                visitor.Visit(entity.tblBank)
            End If
        End Sub

        ''' <summary>
        ''' Thirteen collections and one single reference are followed; the tblBillingType reference
        ''' sits second, between the rate-rule results and the credit submissions, so a visitor that
        ''' relies on call order sees the billing type early rather than last.
        ''' </summary>
        Public Shared Sub TraversetblBillingPeriod(ByVal entity As tblBillingPeriod, ByVal visitor As EntitiesIterator)
            If entity.tblActivityRateRuleResults IsNot Nothing Then
                For Each item As tblActivityRateRuleResult In entity.tblActivityRateRuleResults
                    visitor.Visit(item)
                Next
            End If

            ' This is the reverse of the tblBillingPeriods loop in TraversetblBillingType, so a
            ' period and its type each lead to the other.
            If entity.tblBillingType IsNot Nothing Then
                visitor.Visit(entity.tblBillingType)
            End If

            If entity.tblDLCreditSubmissions IsNot Nothing Then
                For Each item As tblDLCreditSubmission In entity.tblDLCreditSubmissions
                    visitor.Visit(item)
                Next
            End If

            If entity.tblDLInvoices IsNot Nothing Then
                For Each item As tblDLInvoice In entity.tblDLInvoices
                    visitor.Visit(item)
                Next
            End If

            If entity.tblGroupMemberBillingPeriods IsNot Nothing Then
                For Each item As tblGroupMemberBillingPeriod In entity.tblGroupMemberBillingPeriods
                    visitor.Visit(item)
                Next
            End If

            If entity.tblInternalBillings IsNot Nothing Then
                For Each item As tblInternalBilling In entity.tblInternalBillings
                    visitor.Visit(item)
                Next
            End If

            If entity.tblJournalLines IsNot Nothing Then
                For Each item As tblJournalLine In entity.tblJournalLines
                    visitor.Visit(item)
                Next
            End If

            If entity.tblResourceHireLoanBillingPeriods IsNot Nothing Then
                For Each item As tblResourceHireLoanBillingPeriod In entity.tblResourceHireLoanBillingPeriods
                    visitor.Visit(item)
                Next
            End If

            If entity.tblSchoolBillings IsNot Nothing Then
                For Each item As tblSchoolBilling In entity.tblSchoolBillings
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

            If entity.tblPupilBillingPeriods IsNot Nothing Then
                For Each item As tblPupilBillingPeriod In entity.tblPupilBillingPeriods
                    visitor.Visit(item)
                Next
            End If

            ' tblDLCredits is walked near the end, well after tblDLCreditSubmissions, so credits
            ' and submissions do not reach the visitor side by side.
            If entity.tblDLCredits IsNot Nothing Then
                For Each item As tblDLCredit In entity.tblDLCredits
                    visitor.Visit(item)
                Next
            End If

            If entity.tblDebtorBillingAdjustments IsNot Nothing Then
                For Each item As tblDebtorBillingAdjustment In entity.tblDebtorBillingAdjustments
                    visitor.Visit(item)
                Next
            End If
        End Sub

        ''' <summary>
        ''' The widest walk in this class: twenty-one collections plus the single tblProvisionType
        ''' reference, visited in the order written; a billing type whose links are all Nothing or
        ''' empty produces no Visit calls.
        ''' </summary>
        Public Shared Sub TraversetblBillingType(ByVal entity As tblBillingType, ByVal visitor As EntitiesIterator)
            If entity.tblActivityPlans IsNot Nothing Then
                For Each item As tblActivityPlan In entity.tblActivityPlans
                    visitor.Visit(item)
                Next
            End If

            ' Reverse of the tblBillingType reference read in TraversetblBillingPeriod.
            If entity.tblBillingPeriods IsNot Nothing Then
                For Each item As tblBillingPeriod In entity.tblBillingPeriods
                    visitor.Visit(item)
                Next
            End If

            If entity.tblProvisionType IsNot Nothing Then
                visitor.Visit(entity.tblProvisionType)
            End If

            If entity.tblDebtorsLetters IsNot Nothing Then
                For Each item As tblDebtorsLetter In entity.tblDebtorsLetters
                    visitor.Visit(item)
                Next
            End If

            If entity.tblDiaryEventActivities IsNot Nothing Then
                For Each item As tblDiaryEventActivity In entity.tblDiaryEventActivities
                    visitor.Visit(item)
                Next
            End If

            If entity.tblGroupMembers IsNot Nothing Then
                For Each item As tblGroupMember In entity.tblGroupMembers
                    visitor.Visit(item)
                Next
            End If

            If entity.tblLiveProspectusActivities IsNot Nothing Then
                For Each item As tblLiveProspectusActivity In entity.tblLiveProspectusActivities
                    visitor.Visit(item)
                Next
            End If

            If entity.tblOnlineTuitions IsNot Nothing Then
                For Each item As tblOnlineTuition In entity.tblOnlineTuitions
                    visitor.Visit(item)
                Next
            End If

            If entity.tblPayslipLines IsNot Nothing Then
                For Each item As tblPayslipLine In entity.tblPayslipLines
                    visitor.Visit(item)
                Next
            End If

            ' The property tblProspectus and the element type tblProspectu are used as they stand;
            ' each element is taken as tblProspectu before it is passed to Visit.
            If entity.tblProspectus IsNot Nothing Then
                For Each item As tblProspectu In entity.tblProspectus
                    visitor.Visit(item)
                Next
            End If

            If entity.tblPupilTuitions IsNot Nothing Then
                For Each item As tblPupilTuition In entity.tblPupilTuitions
                    visitor.Visit(item)
                Next
            End If

            If entity.tblPupilTuitionCredits IsNot Nothing Then
                For Each item As tblPupilTuitionCredit In entity.tblPupilTuitionCredits
                    visitor.Visit(item)
                Next
            End If

            If entity.tblResourceApplications IsNot Nothing Then
                For Each item As tblResourceApplication In entity.tblResourceApplications
                    visitor.Visit(item)
                Next
            End If

            If entity.tblResourceHireLoans IsNot Nothing Then
                For Each item As tblResourceHireLoan In entity.tblResourceHireLoans
                    visitor.Visit(item)
                Next
            End If

            If entity.tblSubscriptions IsNot Nothing Then
                For Each item As tblSubscription In entity.tblSubscriptions
                    visitor.Visit(item)
                Next
            End If

            If entity.tblParameterEvents IsNot Nothing Then
                For Each item As tblParameterEvent In entity.tblParameterEvents
                    visitor.Visit(item)
                Next
            End If

            ' Reverse of the tblBillingType reference followed in TraversetblCentre.
            If entity.tblCentres IsNot Nothing Then
                For Each item As tblCentre In entity.tblCentres
                    visitor.Visit(item)
                Next
            End If

            If entity.tblGroups IsNot Nothing Then
                For Each item As tblGroup In entity.tblGroups
                    visitor.Visit(item)
                Next
            End If

            If entity.tblParameterFinances IsNot Nothing Then
                For Each item As tblParameterFinance In entity.tblParameterFinances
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

            If entity.tblOnlineApplicationLines IsNot Nothing Then
                For Each item As tblOnlineApplicationLine In entity.tblOnlineApplicationLines
                    visitor.Visit(item)
                Next
            End If
        End Sub

        ''' <summary>
        ''' Only the contacts collection is followed; its contacts are visited in enumeration order,
        ''' one call each.
        ''' </summary>
        Public Shared Sub TraversetblBusinessType(ByVal entity As tblBusinessType, ByVal visitor As EntitiesIterator)
            If entity.tblContacts IsNot Nothing Then
                For Each item As tblContact In entity.tblContacts
                    visitor.Visit(item)
                Next
            End If
        End Sub

        ''' <summary>
        ''' Two single references, provision type first and contact second, so Visit runs zero, one
        ''' or two times depending on which are set.
        ''' </summary>
        Public Shared Sub TraversetblCalendarExcludeDate(ByVal entity As tblCalendarExcludeDate, ByVal visitor As EntitiesIterator)
            If entity.tblProvisionType IsNot Nothing Then
                visitor.Visit(entity.tblProvisionType)
            End If

            If entity.tblContact IsNot Nothing Then
                visitor.Visit(entity.tblContact)
            End If
        End Sub

        ''' <summary>
        ''' Every paid item is visited before any received item; each of those entities leads back
        ''' here through its own tblCash reference.
        ''' </summary>
        Public Shared Sub TraversetblCash(ByVal entity As tblCash, ByVal visitor As EntitiesIterator)
            If entity.tblCashPaids IsNot Nothing Then
                For Each item As tblCashPaid In entity.tblCashPaids
                    visitor.Visit(item)
                Next
            End If

            If entity.tblCashReceiveds IsNot Nothing Then
                For Each item As tblCashReceived In entity.tblCashReceiveds
                    visitor.Visit(item)
                Next
            End If
        End Sub

        ''' <summary>
        ''' Four single references in fixed order: account type, cash, department, VAT code; a
        ''' payment with only a department and a VAT code set gives two calls, department then VAT
        ''' code.
        ''' </summary>
        Public Shared Sub TraversetblCashPaid(ByVal entity As tblCashPaid, ByVal visitor As EntitiesIterator)
            If entity.tblAccountType IsNot Nothing Then
                visitor.Visit(entity.tblAccountType)
            End If

            If entity.tblCash IsNot Nothing Then
                visitor.Visit(entity.tblCash)
            End If

            If entity.tblDepartment IsNot Nothing Then
                visitor.Visit(entity.tblDepartment)
            End If

            If entity.tblVATCode IsNot Nothing Then
                visitor.Visit(entity.tblVATCode)
            End If
        End Sub

        ''' <summary>
        ''' Unlike TraversetblCashPaid, only account type and cash are followed here; no department
        ''' or VAT code is read.
        ''' </summary>
        Public Shared Sub TraversetblCashReceived(ByVal entity As tblCashReceived, ByVal visitor As EntitiesIterator)
            If entity.tblAccountType IsNot Nothing Then
                visitor.Visit(entity.tblAccountType)
            End If

            If entity.tblCash IsNot Nothing Then
                visitor.Visit(entity.tblCash)
            End If
        End Sub

        ''' <summary>
        ''' Seven single references are checked in order and no collection is walked from a centre,
        ''' so Visit runs at most seven times.
        ''' </summary>
        Public Shared Sub TraversetblCentre(ByVal entity As tblCentre, ByVal visitor As EntitiesIterator)
            If entity.tblArea IsNot Nothing Then
                visitor.Visit(entity.tblArea)
            End If

            If entity.tblBillingType IsNot Nothing Then
                visitor.Visit(entity.tblBillingType)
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

            ' Both this reference and tblContactByManager are tblContact; when they hold the same
            ' contact, it is passed to Visit twice.
            If entity.tblContactByCentreID IsNot Nothing Then
                visitor.Visit(entity.tblContactByCentreID)
            End If

            If entity.tblContactByManager IsNot Nothing Then
                visitor.Visit(entity.tblContactByManager)
            End If
        End Sub

        ''' <summary>
        ''' Account type, department and VAT code are read in the same order as in the ledger-line
        ''' methods, with the owning bank read last; the bank's own tblCheques loop gives the
        ''' reverse direction.
        ''' </summary>
        Public Shared Sub TraversetblCheque(ByVal entity As tblCheque, ByVal visitor As EntitiesIterator)
            If entity.tblAccountType IsNot Nothing Then
                visitor.Visit(entity.tblAccountType)
            End If

            If entity.tblDepartment IsNot Nothing Then
                visitor.Visit(entity.tblDepartment)
            End If

            If entity.tblVATCode IsNot Nothing Then
                visitor.Visit(entity.tblVATCode)
            End If

            If entity.tblBank IsNot Nothing Then
                visitor.Visit(entity.tblBank)
            End If
        End Sub

        ''' <summary>
        ''' Lines are visited before the creditor; a credit with two lines and a creditor gives
        ''' three calls, the creditor third.
        ''' </summary>
        Public Shared Sub TraversetblCLCredit(ByVal entity As tblCLCredit, ByVal visitor As EntitiesIterator)
            If entity.tblCLCreditLines IsNot Nothing Then
                For Each item As tblCLCreditLine In entity.tblCLCreditLines
                    visitor.Visit(item)
                Next
            End If

            If entity.tblCreditor IsNot Nothing Then
                visitor.Visit(entity.tblCreditor)
            End If
        End Sub

        ''' <summary>
        ''' The line leads back to its tblCLCredit, placed second between account type and
        ''' department rather than first.
        ''' </summary>
        Public Shared Sub TraversetblCLCreditLine(ByVal entity As tblCLCreditLine, ByVal visitor As EntitiesIterator)
            If entity.tblAccountType IsNot Nothing Then
                visitor.Visit(entity.tblAccountType)
            End If

            If entity.tblCLCredit IsNot Nothing Then
                visitor.Visit(entity.tblCLCredit)
            End If

            If entity.tblDepartment IsNot Nothing Then
                visitor.Visit(entity.tblDepartment)
            End If

            If entity.tblVATCode IsNot Nothing Then
                visitor.Visit(entity.tblVATCode)
            End If
        End Sub

        ''' <summary>
        ''' Same shape as TraversetblCLCredit: invoice lines first, then the creditor.
        ''' </summary>
        Public Shared Sub TraversetblCLInvoice(ByVal entity As tblCLInvoice, ByVal visitor As EntitiesIterator)
            If entity.tblCLInvoiceLines IsNot Nothing Then
                For Each item As tblCLInvoiceLine In entity.tblCLInvoiceLines
                    visitor.Visit(item)
                Next
            End If

            If entity.tblCreditor IsNot Nothing Then
                visitor.Visit(entity.tblCreditor)
            End If
        End Sub

        ''' <summary>
        ''' Mirrors TraversetblCLCreditLine, with tblCLInvoice as the back reference in second
        ''' place.
        ''' </summary>
        Public Shared Sub TraversetblCLInvoiceLine(ByVal entity As tblCLInvoiceLine, ByVal visitor As EntitiesIterator)
            If entity.tblAccountType IsNot Nothing Then
                visitor.Visit(entity.tblAccountType)
            End If

            If entity.tblCLInvoice IsNot Nothing Then
                visitor.Visit(entity.tblCLInvoice)
            End If

            If entity.tblDepartment IsNot Nothing Then
                visitor.Visit(entity.tblDepartment)
            End If

            If entity.tblVATCode IsNot Nothing Then
                visitor.Visit(entity.tblVATCode)
            End If
        End Sub

        ''' <summary>
        ''' A ledger code reference is read first and an activity-rate reference last, with four
        ''' collections between them, so the two single references bracket the collection items in
        ''' the call order.
        ''' </summary>
        Public Shared Sub TraversetblCoachRoute(ByVal entity As tblCoachRoute, ByVal visitor As EntitiesIterator)
            If entity.tblLedgerCode IsNot Nothing Then
                visitor.Visit(entity.tblLedgerCode)
            End If

            ' Each stop in this collection leads back to this route through
            ' TraversetblCoachRouteStop.
            If entity.tblCoachRouteStops IsNot Nothing Then
                For Each item As tblCoachRouteStop In entity.tblCoachRouteStops
                    visitor.Visit(item)
                Next
            End If

            If entity.tblGroupMembers IsNot Nothing Then
                For Each item As tblGroupMember In entity.tblGroupMembers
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

            If entity.tblActivityRate IsNot Nothing Then
                visitor.Visit(entity.tblActivityRate)
            End If
        End Sub

        ''' <summary>
        ''' The parent route is visited before any of the four collections, so a visitor sees the
        ''' route first.
        ''' </summary>
        Public Shared Sub TraversetblCoachRouteStop(ByVal entity As tblCoachRouteStop, ByVal visitor As EntitiesIterator)
            If entity.tblCoachRoute IsNot Nothing Then
                visitor.Visit(entity.tblCoachRoute)
            End If

            If entity.tblDiaryPupils IsNot Nothing Then
                For Each item As tblDiaryPupil In entity.tblDiaryPupils
                    visitor.Visit(item)
                Next
            End If

            ' tblGroupMembers, tblPupilApplications and tblPupilTuitions are also walked from the
            ' route itself; an item present in both the route's and a stop's collection reaches
            ' the visitor along both paths.
            If entity.tblGroupMembers IsNot Nothing Then
                For Each item As tblGroupMember In entity.tblGroupMembers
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
        End Sub

        ''' <summary>
        ''' The school reference comes first, then all meetings, then all members; a committee with
        ''' no school, one meeting and two members gives three calls, the meeting first.
        ''' </summary>
        Public Shared Sub TraversetblCommittee(ByVal entity As tblCommittee, ByVal visitor As EntitiesIterator)
            If entity.tblSchool IsNot Nothing Then
                visitor.Visit(entity.tblSchool)
            End If

            If entity.tblCommitteeMeetings IsNot Nothing Then
                For Each item As tblCommitteeMeeting In entity.tblCommitteeMeetings
                    visitor.Visit(item)
                Next
            End If

            If entity.tblCommitteeMembers IsNot Nothing Then
                For Each item As tblCommitteeMember In entity.tblCommitteeMembers
                    visitor.Visit(item)
                Next
            End If
        End Sub

    End Class
End Namespace
