' Each method hands the records linked to one entity to a visitor's Visit method and does nothing
' else with them. Methods that take an EntitiesChildIterator loop over the entity's child
' collections. Methods that take an EntitiesParentIterator pass each single referenced record. No
' method calls another or calls itself, so any deeper walk happens only if Visit goes on to call a
' further Traverse method for the record it receives. The methods share no state, and each call
' stands alone. Within each method, the order written is the order in which Visit receives
' records.
Namespace Models
    Partial Public Class EntitiesExtensions

        ''' <summary>
        ''' Visits nothing and never reads either argument, so a Nothing entity or visitor passes
        ''' through without error. Every other empty Traverse method here behaves the same way.
        ''' </summary>
        Public Shared Sub TraversetblUpdateLogBatchItem(entity As tblUpdateLogBatchItem, visitor As EntitiesChildIterator)
        End Sub

        ''' <summary>
        ''' Calls visitor.Visit once for each record in each of this user's child collections, in
        ''' the order written. Each collection is finished before the next one starts. This method
        ''' does not recurse, so any deeper walk depends on what Visit does with each item. entity
        ''' must not be Nothing, because its properties are read without a check.
        ''' </summary>
        Public Shared Sub TraversetblUser(entity As tblUser, visitor As EntitiesChildIterator)
            ' A Nothing collection is skipped, and an empty one runs no iterations, so both give
            ' the same result: no Visit call. The same holds for every collection check below.
            If entity.tblContactActivities IsNot Nothing Then
                ' Visit must not add to or remove from the collection being looped. For Each over
                ' a collection that changes mid-loop throws with the usual .NET collection types.
                For Each item As tblContactActivity In entity.tblContactActivities
                    ' Only the collection is checked for Nothing, not its elements. A Nothing
                    ' element inside a collection that exists reaches Visit as Nothing, unlike the
                    ' parent methods further down, which never pass Nothing.
                    visitor.Visit(item)
                Next
            End If
            ' Current-user rows are visited only after every contact activity. For example, with 2
            ' activities and 3 current-user rows, Visit calls 1 and 2 receive the activities and
            ' calls 3 to 5 receive the current-user rows.
            If entity.tblCurrentUsers IsNot Nothing Then
                For Each item As tblCurrentUser In entity.tblCurrentUsers
                    visitor.Visit(item)
                Next
            End If
            ' The property is read twice, once for the test and once to start the loop. A getter
            ' with side effects therefore runs twice per collection.
            If entity.tblDLCreditSubmissions IsNot Nothing Then
                For Each item As tblDLCreditSubmission In entity.tblDLCreditSubmissions
                    visitor.Visit(item)
                Next
            End If
            ' Nothing here enumerates properties by reflection. A new child collection on tblUser
            ' is visited only once a block for it is added here.
            If entity.tblFunctionLogs IsNot Nothing Then
                For Each item As tblFunctionLog In entity.tblFunctionLogs
                    visitor.Visit(item)
                Next
            End If
            ' Each block stands alone. A Nothing or empty collection above does not stop the later
            ' blocks from running.
            If entity.tblOpportunities IsNot Nothing Then
                For Each item As tblOpportunity In entity.tblOpportunities
                    visitor.Visit(item)
                Next
            End If
            ' For example, if tblSMSLogs is Nothing and tblUserRights holds 4 rows, this block
            ' adds no Visit calls and the rights block adds 4.
            If entity.tblSMSLogs IsNot Nothing Then
                For Each item As tblSMSLog In entity.tblSMSLogs
                    visitor.Visit(item)
                Next
            End If
            ' tblUserRight is also visited from TraversetblUserGroup. A walk that covers both a
            ' user and a group holding the same right calls Visit for that right twice, and
            ' nothing here drops the repeat.
            If entity.tblUserRights IsNot Nothing Then
                For Each item As tblUserRight In entity.tblUserRights
                    visitor.Visit(item)
                Next
            End If
            ' Publish errors come last of the eight collections. They are therefore the rows left
            ' unvisited when any earlier Visit call throws.
            If entity.tblPublishErrors IsNot Nothing Then
                For Each item As tblPublishError In entity.tblPublishErrors
                    visitor.Visit(item)
                Next
            End If
        End Sub

        ''' <summary>
        ''' None of the six typed user-data rows below has a collection walked here. A walk that
        ''' reaches them from TraversetblUserField stops at them.
        ''' </summary>
        Public Shared Sub TraversetblUserDataBit(entity As tblUserDataBit, visitor As EntitiesChildIterator)
        End Sub

        Public Shared Sub TraversetblUserDataInt(entity As tblUserDataInt, visitor As EntitiesChildIterator)
        End Sub

        Public Shared Sub TraversetblUserDataReal(entity As tblUserDataReal, visitor As EntitiesChildIterator)
        End Sub

        Public Shared Sub TraversetblUserDataSmallDateTime(entity As tblUserDataSmallDateTime, visitor As EntitiesChildIterator)
        End Sub

        Public Shared Sub TraversetblUserDataText(entity As tblUserDataText, visitor As EntitiesChildIterator)
        End Sub

        ''' <summary>
        ''' Value-list rows reach this method from both TraversetblUserField and
        ''' TraversetblUserFieldValueListItem, and either way the walk ends here.
        ''' </summary>
        Public Shared Sub TraversetblUserDataValueList(entity As tblUserDataValueList, visitor As EntitiesChildIterator)
        End Sub

        ''' <summary>
        ''' Seven collections are visited in the order written, each in full before the next.
        ''' </summary>
        Public Shared Sub TraversetblUserField(entity As tblUserField, visitor As EntitiesChildIterator)
            ' For example, a field with 1 bit row, 2 int rows and no other rows gets three Visit
            ' calls: first the bit row, then both int rows.
            If entity.tblUserDataBits IsNot Nothing Then
                For Each item As tblUserDataBit In entity.tblUserDataBits
                    visitor.Visit(item)
                Next
            End If
            If entity.tblUserDataInts IsNot Nothing Then
                For Each item As tblUserDataInt In entity.tblUserDataInts
                    visitor.Visit(item)
                Next
            End If
            If entity.tblUserDataReals IsNot Nothing Then
                For Each item As tblUserDataReal In entity.tblUserDataReals
                    visitor.Visit(item)
                Next
            End If
            ' Nothing links a field to a single data type. A field with rows in several typed
            ' collections has every one of those rows visited, each in its own loop.
            If entity.tblUserDataSmallDateTimes IsNot Nothing Then
                For Each item As tblUserDataSmallDateTime In entity.tblUserDataSmallDateTimes
                    visitor.Visit(item)
                Next
            End If
            If entity.tblUserDataTexts IsNot Nothing Then
                For Each item As tblUserDataText In entity.tblUserDataTexts
                    visitor.Visit(item)
                Next
            End If
            ' tblUserDataValueList rows are reached here and again through
            ' TraversetblUserFieldValueListItem, whose items come from the next loop. One
            ' value-list row can therefore be visited once directly and once more through its list
            ' item.
            If entity.tblUserDataValueLists IsNot Nothing Then
                For Each item As tblUserDataValueList In entity.tblUserDataValueLists
                    visitor.Visit(item)
                Next
            End If
            ' List items come after every data row of this field. If Visit descends into each list
            ' item, the second visit to a value-list row therefore comes after its direct visit in
            ' the loop above.
            If entity.tblUserFieldValueListItems IsNot Nothing Then
                For Each item As tblUserFieldValueListItem In entity.tblUserFieldValueListItems
                    visitor.Visit(item)
                Next
            End If
        End Sub

        ''' <summary>
        ''' Only one collection is walked. An empty or Nothing tblUserDataValueLists gives no Visit
        ''' call, but a Nothing entity still throws on the property read.
        ''' </summary>
        Public Shared Sub TraversetblUserFieldValueListItem(entity As tblUserFieldValueListItem, visitor As EntitiesChildIterator)
            If entity.tblUserDataValueLists IsNot Nothing Then
                For Each item As tblUserDataValueList In entity.tblUserDataValueLists
                    visitor.Visit(item)
                Next
            End If
        End Sub

        ''' <summary>
        ''' For example, a group with 2 group-right rows and 3 user-right rows gets five Visit
        ''' calls, with the two group rights first.
        ''' </summary>
        Public Shared Sub TraversetblUserGroup(entity As tblUserGroup, visitor As EntitiesChildIterator)
            If entity.tblUserGroupRights IsNot Nothing Then
                For Each item As tblUserGroupRight In entity.tblUserGroupRights
                    visitor.Visit(item)
                Next
            End If
            If entity.tblUserRights IsNot Nothing Then
                For Each item As tblUserRight In entity.tblUserRights
                    visitor.Visit(item)
                Next
            End If
        End Sub

        Public Shared Sub TraversetblUserGroupRight(entity As tblUserGroupRight, visitor As EntitiesChildIterator)
        End Sub

        ''' <summary>
        ''' A tblUserRight ends the walk here, whether TraversetblUser or TraversetblUserGroup
        ''' reached it.
        ''' </summary>
        Public Shared Sub TraversetblUserRight(entity As tblUserRight, visitor As EntitiesChildIterator)
        End Sub

        ''' <summary>
        ''' Only the fields themselves are visited. The data rows under each field are not reached
        ''' here and need a further TraversetblUserField call per field.
        ''' </summary>
        Public Shared Sub TraversetblUserTab(entity As tblUserTab, visitor As EntitiesChildIterator)
            ' For example, a tab with 3 fields gives exactly 3 Visit calls, however many data rows
            ' those fields hold.
            If entity.tblUserFields IsNot Nothing Then
                For Each item As tblUserField In entity.tblUserFields
                    visitor.Visit(item)
                Next
            End If
        End Sub

        ''' <summary>
        ''' Fifteen collections are visited in the order written, and changing that order changes
        ''' the order in which Visit sees records. If Visit throws, the exception leaves this
        ''' method. Later collections are then not visited, and the visits already made are not
        ''' undone.
        ''' </summary>
        Public Shared Sub TraversetblVATCode(entity As tblVATCode, visitor As EntitiesChildIterator)
            ' Several children visited here point back to this VAT code through their own parent
            ' methods: activity groups, assets, cash paid, cheques and both ledger line types. A
            ' visitor that mixes the two iterator families must remember the records it has seen,
            ' or it comes back to this code.
            If entity.tblActivityGroups IsNot Nothing Then
                For Each item As tblActivityGroup In entity.tblActivityGroups
                    visitor.Visit(item)
                Next
            End If
            If entity.tblAssets IsNot Nothing Then
                For Each item As tblAsset In entity.tblAssets
                    visitor.Visit(item)
                Next
            End If
            If entity.tblCashPaids IsNot Nothing Then
                For Each item As tblCashPaid In entity.tblCashPaids
                    visitor.Visit(item)
                Next
            End If
            If entity.tblCheques IsNot Nothing Then
                For Each item As tblCheque In entity.tblCheques
                    visitor.Visit(item)
                Next
            End If
            If entity.tblCLCreditLines IsNot Nothing Then
                For Each item As tblCLCreditLine In entity.tblCLCreditLines
                    visitor.Visit(item)
                Next
            End If
            If entity.tblCLInvoiceLines IsNot Nothing Then
                For Each item As tblCLInvoiceLine In entity.tblCLInvoiceLines
                    visitor.Visit(item)
                Next
            End If
            If entity.tblCreditTransfers IsNot Nothing Then
                For Each item As tblCreditTransfer In entity.tblCreditTransfers
                    visitor.Visit(item)
                Next
            End If
            If entity.tblDLCreditLines IsNot Nothing Then
                For Each item As tblDLCreditLine In entity.tblDLCreditLines
                    visitor.Visit(item)
                Next
            End If
            If entity.tblDLCreditLineSubmissions IsNot Nothing Then
                For Each item As tblDLCreditLineSubmission In entity.tblDLCreditLineSubmissions
                    visitor.Visit(item)
                Next
            End If
            If entity.tblExpenses IsNot Nothing Then
                For Each item As tblExpense In entity.tblExpenses
                    visitor.Visit(item)
                Next
            End If
            ' With every collection present and one record in each, this method makes fifteen
            ' Visit calls. A Nothing collection adds zero calls and raises no error.
            If entity.tblInternalBillingLines IsNot Nothing Then
                For Each item As tblInternalBillingLine In entity.tblInternalBillingLines
                    visitor.Visit(item)
                Next
            End If
            If entity.tblProducts IsNot Nothing Then
                For Each item As tblProduct In entity.tblProducts
                    visitor.Visit(item)
                Next
            End If
            If entity.tblResourceGroups IsNot Nothing Then
                For Each item As tblResourceGroup In entity.tblResourceGroups
                    visitor.Visit(item)
                Next
            End If
            ' The blocks are not in alphabetical order. A new block must go at the point where its
            ' records should reach Visit.
            If entity.tblGroups IsNot Nothing Then
                For Each item As tblGroup In entity.tblGroups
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
        ''' tblDiaryVenueByVenueRoom and tblDiaryVenueByOrgVenueRoom both hold tblDiaryVenue
        ''' records. A diary venue linked to this room through both links is passed to Visit twice,
        ''' once from each loop.
        ''' </summary>
        Public Shared Sub TraversetblVenueRoom(entity As tblVenueRoom, visitor As EntitiesChildIterator)
            If entity.tblDiaryVenueByVenueRoom IsNot Nothing Then
                For Each item As tblDiaryVenue In entity.tblDiaryVenueByVenueRoom
                    visitor.Visit(item)
                Next
            End If
            If entity.tblDiaryVenueByOrgVenueRoom IsNot Nothing Then
                For Each item As tblDiaryVenue In entity.tblDiaryVenueByOrgVenueRoom
                    visitor.Visit(item)
                Next
            End If
            ' Provisions follow both diary-venue loops. For example, for a room with 2 venues by
            ' room, 1 by org room and 3 provisions, Visit calls 1 to 3 receive diary venues and
            ' calls 4 to 6 receive provisions.
            If entity.tblProvisions IsNot Nothing Then
                For Each item As tblProvision In entity.tblProvisions
                    visitor.Visit(item)
                Next
            End If
        End Sub

        ''' <summary>
        ''' This and each vw type below visits nothing and never reads entity, so Nothing is
        ''' accepted.
        ''' </summary>
        Public Shared Sub Traversevw_DebtorsLedger(entity As vw_DebtorsLedger, visitor As EntitiesChildIterator)
        End Sub

        Public Shared Sub TraversevwActivityPlan(entity As vwActivityPlan, visitor As EntitiesChildIterator)
        End Sub

        Public Shared Sub TraversevwAllBillingPeriod(entity As vwAllBillingPeriod, visitor As EntitiesChildIterator)
        End Sub

        Public Shared Sub TraversevwCentre(entity As vwCentre, visitor As EntitiesChildIterator)
        End Sub

        Public Shared Sub TraversevwContactListMember(entity As vwContactListMember, visitor As EntitiesChildIterator)
        End Sub

        Public Shared Sub TraversevwDebtor(entity As vwDebtor, visitor As EntitiesChildIterator)
        End Sub

        Public Shared Sub TraversevwGovApptPosition(entity As vwGovApptPosition, visitor As EntitiesChildIterator)
        End Sub

        Public Shared Sub TraversevwGovernor(entity As vwGovernor, visitor As EntitiesChildIterator)
        End Sub

        Public Shared Sub TraversevwGovernorAppointment(entity As vwGovernorAppointment, visitor As EntitiesChildIterator)
        End Sub

        Public Shared Sub TraversevwGroup(entity As vwGroup, visitor As EntitiesChildIterator)
        End Sub

        Public Shared Sub TraversevwLesson(entity As vwLesson, visitor As EntitiesChildIterator)
        End Sub

        Public Shared Sub TraversevwMainContact(entity As vwMainContact, visitor As EntitiesChildIterator)
        End Sub

        Public Shared Sub TraversevwNote(entity As vwNote, visitor As EntitiesChildIterator)
        End Sub

        Public Shared Sub TraversevwOpportunity(entity As vwOpportunity, visitor As EntitiesChildIterator)
        End Sub

        Public Shared Sub TraversevwPupil(entity As vwPupil, visitor As EntitiesChildIterator)
        End Sub

        Public Shared Sub TraversevwPupilEvent(entity As vwPupilEvent, visitor As EntitiesChildIterator)
        End Sub

        Public Shared Sub TraversevwPupilGroupMembership(entity As vwPupilGroupMembership, visitor As EntitiesChildIterator)
        End Sub

        Public Shared Sub TraversevwPupilLesson(entity As vwPupilLesson, visitor As EntitiesChildIterator)
        End Sub

        Public Shared Sub TraversevwPupilNote(entity As vwPupilNote, visitor As EntitiesChildIterator)
        End Sub

        Public Shared Sub TraversevwPupilResourceHireLoan(entity As vwPupilResourceHireLoan, visitor As EntitiesChildIterator)
        End Sub

        Public Shared Sub TraversevwPupilSubscription(entity As vwPupilSubscription, visitor As EntitiesChildIterator)
        End Sub

        Public Shared Sub TraversevwPupilWaitingList(entity As vwPupilWaitingList, visitor As EntitiesChildIterator)
        End Sub

        Public Shared Sub TraversevwResource(entity As vwResource, visitor As EntitiesChildIterator)
        End Sub

        Public Shared Sub TraversevwResourceHireLoan(entity As vwResourceHireLoan, visitor As EntitiesChildIterator)
        End Sub

        Public Shared Sub TraversevwSchool(entity As vwSchool, visitor As EntitiesChildIterator)
        End Sub

        Public Shared Sub TraversevwSession(entity As vwSession, visitor As EntitiesChildIterator)
        End Sub

        Public Shared Sub TraversevwTeacher(entity As vwTeacher, visitor As EntitiesChildIterator)
        End Sub

        Public Shared Sub TraversevwTeacherSession(entity As vwTeacherSession, visitor As EntitiesChildIterator)
        End Sub

        ''' <summary>
        ''' TraversetblUser walks eight collections, but reaching a vwUser gives no Visit call at
        ''' all.
        ''' </summary>
        Public Shared Sub TraversevwUser(entity As vwUser, visitor As EntitiesChildIterator)
        End Sub

        ''' <summary>
        ''' From here on, the methods take an EntitiesParentIterator and pass single referenced
        ''' records to Visit, not collections. This one visits nothing and reads neither argument.
        ''' </summary>
        Public Shared Sub Traversesysdiagram(entity As sysdiagram, visitor As EntitiesParentIterator)
        End Sub

        ''' <summary>
        ''' Account types are visited from cash paid, cash received, cheques and both ledger line
        ''' types, and lead no further themselves.
        ''' </summary>
        Public Shared Sub TraversetblAccountType(entity As tblAccountType, visitor As EntitiesParentIterator)
        End Sub

        ''' <summary>
        ''' Each reference is checked for Nothing first, so Visit is never called with Nothing and
        ''' unset links are skipped silently. The order written here is the order in which Visit
        ''' sees the parents. entity itself must not be Nothing.
        ''' </summary>
        Public Shared Sub TraversetblActivity(entity As tblActivity, visitor As EntitiesParentIterator)
            ' For example, an activity with its group and subject set but no ledger code or
            ' discipline gets two Visit calls: the group first, then the subject.
            If entity.tblActivityGroup IsNot Nothing Then
                visitor.Visit(entity.tblActivityGroup)
            End If
            If entity.tblLedgerCode IsNot Nothing Then
                visitor.Visit(entity.tblLedgerCode)
            End If
            If entity.tblReportDiscipline IsNot Nothing Then
                visitor.Visit(entity.tblReportDiscipline)
            End If
            If entity.tblSubject IsNot Nothing Then
                visitor.Visit(entity.tblSubject)
            End If
        End Sub

        Public Shared Sub TraversetblActivityClassification(entity As tblActivityClassification, visitor As EntitiesParentIterator)
        End Sub

        ''' <summary>
        ''' Activity groups are reached from TraversetblActivity and TraversetblAllocHour. This
        ''' method climbs one more level, to classification, type and VAT code.
        ''' </summary>
        Public Shared Sub TraversetblActivityGroup(entity As tblActivityGroup, visitor As EntitiesParentIterator)
            If entity.tblActivityClassification IsNot Nothing Then
                visitor.Visit(entity.tblActivityClassification)
            End If
            If entity.tblActivityType IsNot Nothing Then
                visitor.Visit(entity.tblActivityType)
            End If
            If entity.tblVATCode IsNot Nothing Then
                visitor.Visit(entity.tblVATCode)
            End If
        End Sub

        ''' <summary>
        ''' This method makes up to eleven Visit calls, one for each reference that is not Nothing,
        ''' in the order written.
        ''' </summary>
        Public Shared Sub TraversetblActivityPlan(entity As tblActivityPlan, visitor As EntitiesParentIterator)
            If entity.tblActivity IsNot Nothing Then
                visitor.Visit(entity.tblActivity)
            End If
            ' tblBillingType leads on to tblProvisionType, which this plan also visits directly. A
            ' visitor that recurses can therefore reach the same provision type twice from one
            ' plan.
            If entity.tblBillingType IsNot Nothing Then
                visitor.Visit(entity.tblBillingType)
            End If
            If entity.tblCourseModule IsNot Nothing Then
                visitor.Visit(entity.tblCourseModule)
            End If
            If entity.tblProvisionType IsNot Nothing Then
                visitor.Visit(entity.tblProvisionType)
            End If
            ' The four activity-rate links are separate references with no check against each
            ' other. When two of them name the same tblActivityRate, Visit receives that rate more
            ' than once. For example, if rates 1 and 3 are the same, Visit is called twice for it.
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
            If entity.tblGroup IsNot Nothing Then
                visitor.Visit(entity.tblGroup)
            End If
            ' The same applies to the customer and venue contacts: one contact filling both roles
            ' is visited twice.
            If entity.tblContactByCustomerContactID IsNot Nothing Then
                visitor.Visit(entity.tblContactByCustomerContactID)
            End If
            If entity.tblContactByVenueContactID IsNot Nothing Then
                visitor.Visit(entity.tblContactByVenueContactID)
            End If
        End Sub

        ''' <summary>
        ''' A rate visits only its ledger code. Rates reached from plans, charges, rule results and
        ''' coach routes therefore all lead to ledger codes.
        ''' </summary>
        Public Shared Sub TraversetblActivityRate(entity As tblActivityRate, visitor As EntitiesParentIterator)
            If entity.tblLedgerCode IsNot Nothing Then
                visitor.Visit(entity.tblLedgerCode)
            End If
        End Sub

        Public Shared Sub TraversetblActivityRateCharge(entity As tblActivityRateCharge, visitor As EntitiesParentIterator)
            If entity.tblFunding IsNot Nothing Then
                visitor.Visit(entity.tblFunding)
            End If
            If entity.tblActivityRate IsNot Nothing Then
                visitor.Visit(entity.tblActivityRate)
            End If
        End Sub

        Public Shared Sub TraversetblActivityRateRule(entity As tblActivityRateRule, visitor As EntitiesParentIterator)
        End Sub

        ''' <summary>
        ''' The four parents are independent. For example, a rule result with only a pupil set gets
        ''' a single Visit call, made after the other three checks.
        ''' </summary>
        Public Shared Sub TraversetblActivityRateRuleResult(entity As tblActivityRateRuleResult, visitor As EntitiesParentIterator)
            If entity.tblBillingPeriod IsNot Nothing Then
                visitor.Visit(entity.tblBillingPeriod)
            End If
            If entity.tblDLInvoice IsNot Nothing Then
                visitor.Visit(entity.tblDLInvoice)
            End If
            If entity.tblActivityRate IsNot Nothing Then
                visitor.Visit(entity.tblActivityRate)
            End If
            If entity.tblPupil IsNot Nothing Then
                visitor.Visit(entity.tblPupil)
            End If
        End Sub

        Public Shared Sub TraversetblActivityType(entity As tblActivityType, visitor As EntitiesParentIterator)
        End Sub

        Public Shared Sub TraversetblAllocHour(entity As tblAllocHour, visitor As EntitiesParentIterator)
            If entity.tblActivityGroup IsNot Nothing Then
                visitor.Visit(entity.tblActivityGroup)
            End If
        End Sub

        Public Shared Sub TraversetblArea(entity As tblArea, visitor As EntitiesParentIterator)
        End Sub

        Public Shared Sub TraversetblAssessment(entity As tblAssessment, visitor As EntitiesParentIterator)
        End Sub

        ''' <summary>
        ''' Together with the asset loop in TraversetblVATCode, this lets an asset and its VAT code
        ''' reach each other from either side.
        ''' </summary>
        Public Shared Sub TraversetblAsset(entity As tblAsset, visitor As EntitiesParentIterator)
            If entity.tblVATCode IsNot Nothing Then
                visitor.Visit(entity.tblVATCode)
            End If
        End Sub

        Public Shared Sub TraversetblAuditEntry(entity As tblAuditEntry, visitor As EntitiesParentIterator)
        End Sub

        ''' <summary>
        ''' TraversetblAuditEntry visits nothing, so a walk that starts from a detail ends after one
        ''' Visit call.
        ''' </summary>
        Public Shared Sub TraversetblAuditEntryDetail(entity As tblAuditEntryDetail, visitor As EntitiesParentIterator)
            If entity.tblAuditEntry IsNot Nothing Then
                visitor.Visit(entity.tblAuditEntry)
            End If
        End Sub

        ''' <summary>
        ''' tblBank visits its tblContact, and TraversetblContact visits tblContact.tblBank, so the
        ''' two can point back at each other. A visitor that calls Traverse again on each record it
        ''' visits must track the records it has already seen. Otherwise a bank and a contact that
        ''' reference each other are walked without end.
        ''' </summary>
        Public Shared Sub TraversetblBank(entity As tblBank, visitor As EntitiesParentIterator)
            If entity.tblContact IsNot Nothing Then
                visitor.Visit(entity.tblContact)
            End If
        End Sub

        ''' <summary>
        ''' From a bank charge, a recursive visitor reaches the bank, then the bank's contact, then
        ''' that contact's bank. The cycle rule on TraversetblBank therefore applies from here as
        ''' well.
        ''' </summary>
        Public Shared Sub TraversetblBankCharge(entity As tblBankCharge, visitor As EntitiesParentIterator)
            If entity.tblBank IsNot Nothing Then
                visitor.Visit(entity.tblBank)
            End If
        End Sub

        ''' <summary>
        ''' Billing period, billing type and provision type form a chain. For example, a recursive
        ''' walk from a period whose type has a provision type makes two Visit calls: the type, then
        ''' the provision type.
        ''' </summary>
        Public Shared Sub TraversetblBillingPeriod(entity As tblBillingPeriod, visitor As EntitiesParentIterator)
            If entity.tblBillingType IsNot Nothing Then
                visitor.Visit(entity.tblBillingType)
            End If
        End Sub

        Public Shared Sub TraversetblBillingType(entity As tblBillingType, visitor As EntitiesParentIterator)
            If entity.tblProvisionType IsNot Nothing Then
                visitor.Visit(entity.tblProvisionType)
            End If
        End Sub

        Public Shared Sub TraversetblBusinessType(entity As tblBusinessType, visitor As EntitiesParentIterator)
        End Sub

        Public Shared Sub TraversetblCalendarExcludeDate(entity As tblCalendarExcludeDate, visitor As EntitiesParentIterator)
            If entity.tblProvisionType IsNot Nothing Then
                visitor.Visit(entity.tblProvisionType)
            End If
            If entity.tblContact IsNot Nothing Then
                visitor.Visit(entity.tblContact)
            End If
        End Sub

        ''' <summary>
        ''' Cash records end the upward walk from both cash paid and cash received.
        ''' </summary>
        Public Shared Sub TraversetblCash(entity As tblCash, visitor As EntitiesParentIterator)
        End Sub

        ''' <summary>
        ''' Cash paid visits its VAT code last. The cash-received method below checks no VAT code
        ''' reference, so only paid records lead to a VAT code.
        ''' </summary>
        Public Shared Sub TraversetblCashPaid(entity As tblCashPaid, visitor As EntitiesParentIterator)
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

        Public Shared Sub TraversetblCashReceived(entity As tblCashReceived, visitor As EntitiesParentIterator)
            If entity.tblAccountType IsNot Nothing Then
                visitor.Visit(entity.tblAccountType)
            End If
            If entity.tblCash IsNot Nothing Then
                visitor.Visit(entity.tblCash)
            End If
        End Sub

        ''' <summary>
        ''' tblCentre and tblContact form the same kind of loop through tblContactByCentreID and
        ''' tblContact.tblCentreByCentreID. When tblContactByCentreID and tblContactByManager name
        ''' the same contact, Visit is called for it twice.
        ''' </summary>
        Public Shared Sub TraversetblCentre(entity As tblCentre, visitor As EntitiesParentIterator)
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
            If entity.tblContactByCentreID IsNot Nothing Then
                visitor.Visit(entity.tblContactByCentreID)
            End If
            If entity.tblContactByManager IsNot Nothing Then
                visitor.Visit(entity.tblContactByManager)
            End If
        End Sub

        ''' <summary>
        ''' Unlike cash paid, a cheque also climbs to its bank, visited last, and the bank then
        ''' leads to its contact.
        ''' </summary>
        Public Shared Sub TraversetblCheque(entity As tblCheque, visitor As EntitiesParentIterator)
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
        ''' Credits, invoices and TraversetblContact all visit a tblCreditor. One creditor can
        ''' therefore reach Visit along several paths in a single walk.
        ''' </summary>
        Public Shared Sub TraversetblCLCredit(entity As tblCLCredit, visitor As EntitiesParentIterator)
            If entity.tblCreditor IsNot Nothing Then
                visitor.Visit(entity.tblCreditor)
            End If
        End Sub

        ''' <summary>
        ''' Same four-step order as TraversetblCLInvoiceLine: account type, header, department, then
        ''' VAT code.
        ''' </summary>
        Public Shared Sub TraversetblCLCreditLine(entity As tblCLCreditLine, visitor As EntitiesParentIterator)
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

        Public Shared Sub TraversetblCLInvoice(entity As tblCLInvoice, visitor As EntitiesParentIterator)
            If entity.tblCreditor IsNot Nothing Then
                visitor.Visit(entity.tblCreditor)
            End If
        End Sub

        Public Shared Sub TraversetblCLInvoiceLine(entity As tblCLInvoiceLine, visitor As EntitiesParentIterator)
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
        ''' The rate's own ledger code may be the route's ledger code. A recursive visitor then
        ''' meets that ledger code twice, once from here and once through the rate.
        ''' </summary>
        Public Shared Sub TraversetblCoachRoute(entity As tblCoachRoute, visitor As EntitiesParentIterator)
            If entity.tblLedgerCode IsNot Nothing Then
                visitor.Visit(entity.tblLedgerCode)
            End If
            If entity.tblActivityRate IsNot Nothing Then
                visitor.Visit(entity.tblActivityRate)
            End If
        End Sub

        ''' <summary>
        ''' From a stop, the chain runs to the route and then on to the route's ledger code and
        ''' rate.
        ''' </summary>
        Public Shared Sub TraversetblCoachRouteStop(entity As tblCoachRouteStop, visitor As EntitiesParentIterator)
            If entity.tblCoachRoute IsNot Nothing Then
                visitor.Visit(entity.tblCoachRoute)
            End If
        End Sub

        Public Shared Sub TraversetblCommittee(entity As tblCommittee, visitor As EntitiesParentIterator)
            If entity.tblSchool IsNot Nothing Then
                visitor.Visit(entity.tblSchool)
            End If
        End Sub

        Public Shared Sub TraversetblCommitteeMeeting(entity As tblCommitteeMeeting, visitor As EntitiesParentIterator)
            If entity.tblCommittee IsNot Nothing Then
                visitor.Visit(entity.tblCommittee)
            End If
        End Sub

        ''' <summary>
        ''' The meeting is visited first, then the contact. Through the meeting, a recursive walk
        ''' climbs on to the committee and its school.
        ''' </summary>
        Public Shared Sub TraversetblCommitteeMeetingAttendee(entity As tblCommitteeMeetingAttendee, visitor As EntitiesParentIterator)
            If entity.tblCommitteeMeeting IsNot Nothing Then
                visitor.Visit(entity.tblCommitteeMeeting)
            End If
            If entity.tblContact IsNot Nothing Then
                visitor.Visit(entity.tblContact)
            End If
        End Sub

        ''' <summary>
        ''' A member reaches tblCommittee directly, while an attendee reaches it only through the
        ''' meeting.
        ''' </summary>
        Public Shared Sub TraversetblCommitteeMember(entity As tblCommitteeMember, visitor As EntitiesParentIterator)
            If entity.tblCommitteeMemberType IsNot Nothing Then
                visitor.Visit(entity.tblCommitteeMemberType)
            End If
            If entity.tblContact IsNot Nothing Then
                visitor.Visit(entity.tblContact)
            End If
            If entity.tblCommittee IsNot Nothing Then
                visitor.Visit(entity.tblCommittee)
            End If
        End Sub

        Public Shared Sub TraversetblCommitteeMemberType(entity As tblCommitteeMemberType, visitor As EntitiesParentIterator)
        End Sub

        Public Shared Sub TraversetblConfiguration(entity As tblConfiguration, visitor As EntitiesParentIterator)
        End Sub

        ''' <summary>
        ''' Seventeen single references are checked in turn. With Entity Framework lazy loading
        ''' enabled, each read of a reference that is not yet loaded can issue its own query. One
        ''' contact can then cost up to seventeen round trips before the last Visit. This method
        ''' also closes loops with TraversetblBank and TraversetblCentre, so the cycle rule noted
        ''' there applies here too.
        ''' </summary>
        Public Shared Sub TraversetblContact(entity As tblContact, visitor As EntitiesParentIterator)
            If entity.tblBank IsNot Nothing Then
                visitor.Visit(entity.tblBank)
            End If
            If entity.tblBusinessType IsNot Nothing Then
                visitor.Visit(entity.tblBusinessType)
            End If
            If entity.tblCentreByCentreID IsNot Nothing Then
                visitor.Visit(entity.tblCentreByCentreID)
            End If
            If entity.tblJobRole IsNot Nothing Then
                visitor.Visit(entity.tblJobRole)
            End If
            If entity.tblCreditor IsNot Nothing Then
                visitor.Visit(entity.tblCreditor)
            End If
            If entity.tblEmployee IsNot Nothing Then
                visitor.Visit(entity.tblEmployee)
            End If
            If entity.tblGovernor IsNot Nothing Then
                visitor.Visit(entity.tblGovernor)
            End If
            If entity.tblGroup IsNot Nothing Then
                visitor.Visit(entity.tblGroup)
            End If
            If entity.tblNTC IsNot Nothing Then
                visitor.Visit(entity.tblNTC)
            End If
            If entity.tblNTD IsNot Nothing Then
                visitor.Visit(entity.tblNTD)
            End If
            If entity.tblRepairer IsNot Nothing Then
                visitor.Visit(entity.tblRepairer)
            End If
            If entity.tblSchoolBySchoolID IsNot Nothing Then
                visitor.Visit(entity.tblSchoolBySchoolID)
            End If
            If entity.tblTeacher IsNot Nothing Then
                visitor.Visit(entity.tblTeacher)
            End If
            If entity.tblParent IsNot Nothing Then
                visitor.Visit(entity.tblParent)
            End If
            ' tblPupil is also visited from TraversetblActivityRateRuleResult, so one pupil can be
            ' reached from a contact and from a rule result in the same walk.
            If entity.tblPupil IsNot Nothing Then
                visitor.Visit(entity.tblPupil)
            End If
            If entity.tblDebtorByDebtor IsNot Nothing Then
                visitor.Visit(entity.tblDebtorByDebtor)
            End If
            If entity.tblUser IsNot Nothing Then
                visitor.Visit(entity.tblUser)
            End If
        End Sub

        ''' <summary>
        ''' tblContactByContactID and tblContactByRecipient are independent links. When the sender
        ''' and the recipient are the same contact, Visit gets that contact twice.
        ''' </summary>
        Public Shared Sub TraversetblContactActivity(entity As tblContactActivity, visitor As EntitiesParentIterator)
            If entity.tblContactByContactID IsNot Nothing Then
                visitor.Visit(entity.tblContactByContactID)
            End If
            If entity.tblContactByRecipient IsNot Nothing Then
                visitor.Visit(entity.tblContactByRecipient)
            End If
            ' The user visited here walks its tblContactActivities in the child method
            ' TraversetblUser. A visitor that goes up and down through both families can come back
            ' to this activity.
            If entity.tblUser IsNot Nothing Then
                visitor.Visit(entity.tblUser)
            End If
        End Sub

        ''' <summary>
        ''' An attachment leads to its activity and to a shared attachment. The activity then leads
        ''' on to up to two contacts and a user.
        ''' </summary>
        Public Shared Sub TraversetblContactActivityAttachment(entity As tblContactActivityAttachment, visitor As EntitiesParentIterator)
            If entity.tblContactActivity IsNot Nothing Then
                visitor.Visit(entity.tblContactActivity)
            End If
            If entity.tblContactActivitySharedAttachment IsNot Nothing Then
                visitor.Visit(entity.tblContactActivitySharedAttachment)
            End If
        End Sub

    End Class
End Namespace
