' Turns a dashboard function key into one loaded lookup list. GetLines picks the branch for the
' key and has a ComboLookup method fill cboRecordList. It then points dgList at the combo's
' DataSource and relabels the "NewItem" tool on the toolbar manager. Most branches load their list
' with no input. The search-driven branches first turn Searchinfo into a typed list through
' GetSearchInfoLines and then hand that list to their lookup. Captions are mostly fixed text, but
' a few come from FunctionName, and the Area and Department captions depend on
' Common.Product.ProductID, so the same key can show different labels under different products.
#Region " Imports "
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinToolbars
Imports Tortenix.CoreV4.Common
Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports Tortenix.DataProxy
#End Region

Partial Public Class PluginDefinition
    Implements IPluginDefinitionInterface

    ''' <summary>
    ''' Loads the records for FunctionKey into cboRecordList, binds dgList to the same data source
    ''' and sets the caption of the toolbar tool keyed "NewItem". It returns True when the key
    ''' matches a case here and False otherwise. Only the keys that pass a list from
    ''' GetSearchInfoLines (Governor, Creditor, Resource, Pupil, Parent, CRMAccount, CRMContact,
    ''' both payer kinds and School) use Searchinfo. Every other key ignores it.
    ''' </summary>
    Public Function GetLines(FunctionKey As String, dgList As UltraGrid, cboRecordList As Infragistics.Win.UltraWinGrid.UltraCombo, MenuDockingManager As UltraToolbarsManager, Searchinfo As DashboardSearch) As Boolean Implements IPluginDefinitionInterface.GetLines
        ' Select Case tests the string against each Case in turn and runs only the first match.
        ' Every key here is distinct, so reordering the branches does not change which one runs. A
        ' Nothing key compares equal to an empty string in Visual Basic, so it matches no case.
        ' With Visual Basic's default binary comparison the match is also case sensitive, so
        ' "users" would not reach the "Users" branch.
        Select Case FunctionKey
            Case "Users"
                ' This case passes an extra True to the lookup that the other simple cases do not.
                ComboLookup.LookupUser(cboRecordList, True)
                ' The combo is filled first and the grid then takes the combo's DataSource, so
                ' both controls show the same data source. Reversing the two lines would bind the
                ' grid to whatever the combo held before this call. Every case keeps this order.
                dgList.DataSource = cboRecordList.DataSource
                ' The tool is found by its key in the manager's Tools collection. SharedProps
                ' carries the caption to every instance of that tool the manager shows, so this
                ' one assignment relabels it on each toolbar or menu that holds it. The caption is
                ' set only after the grid is bound.
                MenuDockingManager.Tools("NewItem").SharedProps.Caption = "New User"
                ' Each recognised branch returns from inside itself, so control never reaches the
                ' Return False after End Select. A new branch added without its own Return True
                ' would drop out of the Select and report False even though the combo and grid had
                ' been loaded.
                Return True
            ' The plain branches from here on share one shape: a lookup into the combo, the grid
            ' bound to the combo's DataSource, then a caption. A new simple key can copy this
            ' block and change only the lookup call and the caption text.
            Case "UserGroups"
                ComboLookup.LookupUserGroup(cboRecordList)
                ' The grid's DataSource is reassigned on every call, so switching keys replaces
                ' the previous list in the grid rather than adding to it.
                dgList.DataSource = cboRecordList.DataSource
                MenuDockingManager.Tools("NewItem").SharedProps.Caption = "New User Group"
                Return True
            Case "ActivityGroup"
                ComboLookup.LookupActivityGroup(cboRecordList)
                dgList.DataSource = cboRecordList.DataSource
                MenuDockingManager.Tools("NewItem").SharedProps.Caption = "New Activity Group"
                Return True
            Case "Activity"
                ComboLookup.LookupActivity(cboRecordList)
                dgList.DataSource = cboRecordList.DataSource
                MenuDockingManager.Tools("NewItem").SharedProps.Caption = "New Activity"
                Return True
            Case "ActivityRate"
                ' ActivityRate's lookup is the only one here that takes a string and a Boolean
                ' after the combo. Both are fixed values, so every call for this key loads the
                ' list the same way.
                ComboLookup.LookupActivityRate(cboRecordList, "", False)
                dgList.DataSource = cboRecordList.DataSource
                ' The caption wording differs from the key here ("Charge" for ActivityRate). Edit
                ' the caption string rather than the key, because the key must match the value
                ' callers pass.
                MenuDockingManager.Tools("NewItem").SharedProps.Caption = "New Charge"
                Return True
            Case "AllocHour"
                ' The key is singular ("AllocHour") while the lookup is LookupAllocHours. Only the
                ' string in the Case has to match the value callers pass.
                ComboLookup.LookupAllocHours(cboRecordList)
                dgList.DataSource = cboRecordList.DataSource
                ' The text after "New " comes from FunctionName rather than a literal, so this
                ' caption follows whatever FunctionName returns for "{AllocHoursText}".
                MenuDockingManager.Tools("NewItem").SharedProps.Caption = "New " & FunctionName("{AllocHoursText}")
                Return True
            Case "Area"
                ComboLookup.LookupArea(cboRecordList)
                dgList.DataSource = cboRecordList.DataSource
                ' Only the Rapt product labels area records "Ward". Every other product, including
                ' any added later, falls through to "Area".
                Select Case Common.Product.ProductID
                    ' The product test runs on every call, not once at start-up. For example, key
                    ' "Area" with ProductID equal to TortenixProductID.Rapt sets "New Ward", and
                    ' the same key under any other product sets "New Area". Key "Ward" gives "New
                    ' Ward" under both.
                    Case TortenixProductID.Rapt
                        MenuDockingManager.Tools("NewItem").SharedProps.Caption = "New Ward"
                    Case Else
                        MenuDockingManager.Tools("NewItem").SharedProps.Caption = "New Area"
                End Select
                ' The Return sits after End Select, so both product branches report the key as
                ' recognised.
                Return True
            Case "Ward"
                ' This uses the same lookup as "Area" but always shows "New Ward", whatever the
                ' product.
                ComboLookup.LookupArea(cboRecordList)
                dgList.DataSource = cboRecordList.DataSource
                MenuDockingManager.Tools("NewItem").SharedProps.Caption = "New Ward"
                Return True
            Case "Committee"
                ComboLookup.LookupCommittee(cboRecordList)
                dgList.DataSource = cboRecordList.DataSource
                MenuDockingManager.Tools("NewItem").SharedProps.Caption = "New Committee"
                Return True
            Case "CommitteeMemberType"
                ComboLookup.LookupCommitteeMemberType(cboRecordList)
                dgList.DataSource = cboRecordList.DataSource
                MenuDockingManager.Tools("NewItem").SharedProps.Caption = "New Committee Member Type"
                Return True
            Case "Decision"
                ComboLookup.LookupDecision(cboRecordList)
                dgList.DataSource = cboRecordList.DataSource
                MenuDockingManager.Tools("NewItem").SharedProps.Caption = "New Decision"
                Return True
            Case "ForwardPlanning"
                ComboLookup.LookupForwardPlanning(cboRecordList)
                dgList.DataSource = cboRecordList.DataSource
                ' Several captions reword the key, as here, where "ForwardPlanning" shows "New
                ' Forward Plan". Dropping "New " from a caption therefore does not reliably give
                ' back the key.
                MenuDockingManager.Tools("NewItem").SharedProps.Caption = "New Forward Plan"
                Return True
            Case "Asset"
                ComboLookup.LookupAsset(cboRecordList)
                dgList.DataSource = cboRecordList.DataSource
                MenuDockingManager.Tools("NewItem").SharedProps.Caption = "New Asset"
                Return True
            Case "Bank"
                ' For example, GetLines("Bank", …) calls LookupBank, binds dgList to the combo's
                ' data and sets "New Bank" before returning True. GetLines("Banks", …) matches no
                ' branch and returns False.
                ComboLookup.LookupBank(cboRecordList)
                dgList.DataSource = cboRecordList.DataSource
                MenuDockingManager.Tools("NewItem").SharedProps.Caption = "New Bank"
                Return True
            Case "BusinessType"
                ComboLookup.LookupBusinessType(cboRecordList)
                dgList.DataSource = cboRecordList.DataSource
                MenuDockingManager.Tools("NewItem").SharedProps.Caption = "New Business Type"
                Return True
            Case "Cash"
                ComboLookup.LookupCash(cboRecordList)
                dgList.DataSource = cboRecordList.DataSource
                MenuDockingManager.Tools("NewItem").SharedProps.Caption = "New Cash"
                Return True
            Case "Governor"
                ' The list is built from Searchinfo for this key and handed to the lookup, so the
                ' grid shows those lines rather than a full load. Its element type has to match
                ' what LookupGovernor accepts.
                Dim list As List(Of dtoGovernorLookup) = GetSearchInfoLines(FunctionKey, Searchinfo, Nothing)
                ' Governor is the only search-driven branch whose lookup takes a further string
                ' after the list, here "FullName". The other search-driven lookups receive only
                ' the combo and the list.
                ComboLookup.LookupGovernor(cboRecordList, list, "FullName")
                dgList.DataSource = cboRecordList.DataSource
                MenuDockingManager.Tools("NewItem").SharedProps.Caption = "New Governor"
                Return True
            ' The Gov* keys that follow load their lists with no search input, unlike Governor
            ' above, even though three of their captions also begin with "Governor".
            Case "GovFinishReason"
                ComboLookup.LookupGovFinishReason(cboRecordList)
                dgList.DataSource = cboRecordList.DataSource
                MenuDockingManager.Tools("NewItem").SharedProps.Caption = "New Governor Finish Reason"
                Return True
            Case "GovPosition"
                ComboLookup.LookupGovPosition(cboRecordList)
                dgList.DataSource = cboRecordList.DataSource
                MenuDockingManager.Tools("NewItem").SharedProps.Caption = "New Governor Position"
                Return True
            Case "GovType"
                ComboLookup.LookupGovType(cboRecordList)
                dgList.DataSource = cboRecordList.DataSource
                MenuDockingManager.Tools("NewItem").SharedProps.Caption = "New Governor Type"
                Return True
            Case "GovDisclosureDocType"
                ComboLookup.LookupGovDisclosureDocType(cboRecordList)
                dgList.DataSource = cboRecordList.DataSource
                ' The caption drops the "Gov" prefix and spells out "Document", so it is not a
                ' mechanical expansion of the key either.
                MenuDockingManager.Tools("NewItem").SharedProps.Caption = "New Disclosure Document Type"
                Return True
            Case "OfstedGrade"
                ComboLookup.LookupOfstedGrade(cboRecordList)
                dgList.DataSource = cboRecordList.DataSource
                MenuDockingManager.Tools("NewItem").SharedProps.Caption = "New Ofsted Grade"
                Return True
            Case "JobRole"
                ComboLookup.LookupJobRole(cboRecordList)
                dgList.DataSource = cboRecordList.DataSource
                MenuDockingManager.Tools("NewItem").SharedProps.Caption = "New Job Role"
                Return True
            Case "ProductGroup"
                ComboLookup.LookupProductGroup(cboRecordList)
                dgList.DataSource = cboRecordList.DataSource
                MenuDockingManager.Tools("NewItem").SharedProps.Caption = "New Product Group"
                Return True
            ' The key is plural ("Products") while the lookup and caption are singular. A caller
            ' passing "Product" matches no branch and gets False.
            Case "Products"
                ComboLookup.LookupProduct(cboRecordList)
                dgList.DataSource = cboRecordList.DataSource
                MenuDockingManager.Tools("NewItem").SharedProps.Caption = "New Product"
                Return True
            ' The Report* keys leave the "Report" prefix out of their captions. For example,
            ' "ReportDiscipline" shows "New Discipline" and "ReportTechniqueCategory" shows "New
            ' Technique Category".
            Case "ReportDiscipline"
                ComboLookup.LookupReportDiscipline(cboRecordList)
                dgList.DataSource = cboRecordList.DataSource
                MenuDockingManager.Tools("NewItem").SharedProps.Caption = "New Discipline"
                Return True
            Case "ReportCommentCategory"
                ComboLookup.LookupReportCommentCategory(cboRecordList)
                dgList.DataSource = cboRecordList.DataSource
                MenuDockingManager.Tools("NewItem").SharedProps.Caption = "New Comment Category"
                Return True
            Case "ReportComment"
                ComboLookup.LookupReportComment(cboRecordList)
                dgList.DataSource = cboRecordList.DataSource
                MenuDockingManager.Tools("NewItem").SharedProps.Caption = "New Comment"
                Return True
            Case "ReportLevel"
                ComboLookup.LookupReportLevel(cboRecordList)
                dgList.DataSource = cboRecordList.DataSource
                MenuDockingManager.Tools("NewItem").SharedProps.Caption = "New Level"
                Return True
            Case "ReportTechnique"
                ComboLookup.LookupReportTechnique(cboRecordList)
                dgList.DataSource = cboRecordList.DataSource
                MenuDockingManager.Tools("NewItem").SharedProps.Caption = "New Technique"
                Return True
            Case "ReportTechniqueCategory"
                ComboLookup.LookupReportTechniqueCategory(cboRecordList)
                dgList.DataSource = cboRecordList.DataSource
                MenuDockingManager.Tools("NewItem").SharedProps.Caption = "New Technique Category"
                Return True
            Case "Expense"
                ComboLookup.LookupExpense(cboRecordList)
                dgList.DataSource = cboRecordList.DataSource
                MenuDockingManager.Tools("NewItem").SharedProps.Caption = "New Expense"
                Return True
            Case "BillingType"
                ComboLookup.LookupBillingType(cboRecordList)
                dgList.DataSource = cboRecordList.DataSource
                MenuDockingManager.Tools("NewItem").SharedProps.Caption = "New Billing Type"
                Return True
            Case "ActivityClassification"
                ComboLookup.LookupActivityClassification(cboRecordList)
                dgList.DataSource = cboRecordList.DataSource
                MenuDockingManager.Tools("NewItem").SharedProps.Caption = "New Activity Classification"
                Return True
            Case "Assessment"
                ComboLookup.LookupAssessment(cboRecordList)
                dgList.DataSource = cboRecordList.DataSource
                ' The caption adds "Code" to the key name, which the key itself does not carry.
                MenuDockingManager.Tools("NewItem").SharedProps.Caption = "New Assessment Code"
                Return True
            Case "CoachRoute"
                ComboLookup.LookupCoachRoute(cboRecordList)
                dgList.DataSource = cboRecordList.DataSource
                MenuDockingManager.Tools("NewItem").SharedProps.Caption = "New Coach Route"
                Return True
            Case "ContractRate"
                ' ContractRate loads with the combo alone, unlike ActivityRate, whose lookup also
                ' takes fixed extra arguments.
                ComboLookup.LookupContractRate(cboRecordList)
                dgList.DataSource = cboRecordList.DataSource
                MenuDockingManager.Tools("NewItem").SharedProps.Caption = "New Contract Rate"
                Return True
            Case "Course"
                ComboLookup.LookupCourse(cboRecordList)
                dgList.DataSource = cboRecordList.DataSource
                MenuDockingManager.Tools("NewItem").SharedProps.Caption = "New Course"
                Return True
            Case "Creditor"
                ' Creditor follows Governor in building a typed list from Searchinfo with the key
                ' passed through unchanged. Its lookup, however, takes only the combo and that
                ' list.
                Dim list As List(Of dtoCreditorLookup) = GetSearchInfoLines(FunctionKey, Searchinfo, Nothing)
                ComboLookup.LookupCreditor(cboRecordList, list)
                dgList.DataSource = cboRecordList.DataSource
                MenuDockingManager.Tools("NewItem").SharedProps.Caption = "New Creditor"
                Return True
            Case "InvoiceSet"
                ComboLookup.LookupInvoiceSet(cboRecordList)
                dgList.DataSource = cboRecordList.DataSource
                MenuDockingManager.Tools("NewItem").SharedProps.Caption = "New Invoice Set"
                Return True
            Case "LeaveReason"
                ComboLookup.LookupLeaveReason(cboRecordList)
                dgList.DataSource = cboRecordList.DataSource
                MenuDockingManager.Tools("NewItem").SharedProps.Caption = "New Leave Reason"
                Return True
            Case "LedgerCode"
                ComboLookup.LookupLedgerCode(cboRecordList)
                dgList.DataSource = cboRecordList.DataSource
                MenuDockingManager.Tools("NewItem").SharedProps.Caption = "New Ledger Code"
                Return True
            Case "Loan"
                ComboLookup.LookupLoan(cboRecordList)
                dgList.DataSource = cboRecordList.DataSource
                MenuDockingManager.Tools("NewItem").SharedProps.Caption = "New Loan"
                Return True
            ' NTC and NTD show the key text itself in the caption, giving "New NTC" and "New NTD".
            Case "NTC"
                ComboLookup.LookupNTC(cboRecordList)
                dgList.DataSource = cboRecordList.DataSource
                MenuDockingManager.Tools("NewItem").SharedProps.Caption = "New NTC"
                Return True
            Case "NTD"
                ComboLookup.LookupNTD(cboRecordList)
                dgList.DataSource = cboRecordList.DataSource
                MenuDockingManager.Tools("NewItem").SharedProps.Caption = "New NTD"
                Return True
            Case "Share"
                ComboLookup.LookupShare(cboRecordList)
                dgList.DataSource = cboRecordList.DataSource
                MenuDockingManager.Tools("NewItem").SharedProps.Caption = "New Share"
                Return True
            Case "TaskResult"
                ComboLookup.LookupTaskResult(cboRecordList)
                dgList.DataSource = cboRecordList.DataSource
                MenuDockingManager.Tools("NewItem").SharedProps.Caption = "New Task Result"
                Return True
            Case "ProvisionType"
                ComboLookup.LookupProvisionType(cboRecordList)
                dgList.DataSource = cboRecordList.DataSource
                MenuDockingManager.Tools("NewItem").SharedProps.Caption = "New Provision Type"
                Return True
            Case "EthnicGroup"
                ' The IncludeArchive member is passed through, so the ethnic group list depends on
                ' that member's value at the time of the call.
                ComboLookup.LookupEthnicGroup(cboRecordList, IncludeArchive)
                dgList.DataSource = cboRecordList.DataSource
                MenuDockingManager.Tools("NewItem").SharedProps.Caption = "New Ethnic Group"
                Return True
            Case "ExamBoard"
                ComboLookup.LookupExamBoard(cboRecordList)
                dgList.DataSource = cboRecordList.DataSource
                MenuDockingManager.Tools("NewItem").SharedProps.Caption = "New Exam Board"
                Return True
            Case "Employee"
                ComboLookup.LookupEmployee(cboRecordList)
                dgList.DataSource = cboRecordList.DataSource
                MenuDockingManager.Tools("NewItem").SharedProps.Caption = "New Employee"
                Return True
            Case "Genre"
                ComboLookup.LookupGenre(cboRecordList)
                dgList.DataSource = cboRecordList.DataSource
                MenuDockingManager.Tools("NewItem").SharedProps.Caption = "New Genre"
                Return True
            Case "Group"
                ComboLookup.LookupGroup(cboRecordList)
                dgList.DataSource = cboRecordList.DataSource
                ' Like AllocHour, the noun in this caption comes from FunctionName rather than a
                ' fixed string.
                MenuDockingManager.Tools("NewItem").SharedProps.Caption = "New " & FunctionName("Group")
                Return True
            Case "Subscription"
                ComboLookup.LookupSubscription(cboRecordList)
                dgList.DataSource = cboRecordList.DataSource
                MenuDockingManager.Tools("NewItem").SharedProps.Caption = "New Subscription"
                Return True
            Case "Resource"
                ' No caption is set in this case, so the "NewItem" tool keeps whatever caption an
                ' earlier call gave it. Pupil, Parent, CRMAccount and CRMContact behave the same
                ' way.
                Dim list As List(Of dtoResourceLookup) = GetSearchInfoLines(FunctionKey, Searchinfo, Nothing)
                ComboLookup.LookupResource(cboRecordList, list)
                dgList.DataSource = cboRecordList.DataSource
                Return True
            Case "ResourceCategory"
                ComboLookup.LookupResourceCategory(cboRecordList)
                dgList.DataSource = cboRecordList.DataSource
                MenuDockingManager.Tools("NewItem").SharedProps.Caption = "New Resource Category"
                Return True
            Case "ResourceGroup"
                ComboLookup.LookupResourceGroup(cboRecordList)
                dgList.DataSource = cboRecordList.DataSource
                ' The band's columns come from the binding on the line above, so this width has to
                ' be set after DataSource is assigned. Band 0 must have at least three columns,
                ' because index 2 is the third one.
                dgList.DisplayLayout.Bands(0).Columns(2).Width = 200
                MenuDockingManager.Tools("NewItem").SharedProps.Caption = "New Resource Group"
                Return True
            ' ResourceLocation sets no column width, unlike ResourceGroup just above. Its grid
            ' columns keep whatever widths the binding gives them.
            Case "ResourceLocation"
                ComboLookup.LookupResourceLocation(cboRecordList)
                dgList.DataSource = cboRecordList.DataSource
                MenuDockingManager.Tools("NewItem").SharedProps.Caption = "New Resource Location"
                Return True
            Case "ResourceType"
                ' This passes False to the lookup. RelationshipType does the same.
                ComboLookup.LookupResourceType(cboRecordList, False)
                dgList.DataSource = cboRecordList.DataSource
                MenuDockingManager.Tools("NewItem").SharedProps.Caption = "New Resource Type"
                Return True
            Case "Repairer"
                ComboLookup.LookupRepairer(cboRecordList)
                dgList.DataSource = cboRecordList.DataSource
                MenuDockingManager.Tools("NewItem").SharedProps.Caption = "New Repairer"
                Return True
            Case "Faculty"
                ComboLookup.LookupFaculty(cboRecordList)
                dgList.DataSource = cboRecordList.DataSource
                MenuDockingManager.Tools("NewItem").SharedProps.Caption = "New Faculty"
                Return True
            Case "Funding"
                ComboLookup.LookupFunding(cboRecordList)
                dgList.DataSource = cboRecordList.DataSource
                ' The key is "Funding" but the caption says "Charge Category". Keep both as they
                ' are, since the key has to match what callers pass.
                MenuDockingManager.Tools("NewItem").SharedProps.Caption = "New Charge Category"
                Return True
            Case "Centre"
                ComboLookup.LookupCentre(cboRecordList)
                dgList.DataSource = cboRecordList.DataSource
                MenuDockingManager.Tools("NewItem").SharedProps.Caption = "New Centre"
                Return True
            Case "ContactList"
                ComboLookup.LookupContactList(cboRecordList)
                dgList.DataSource = cboRecordList.DataSource
                MenuDockingManager.Tools("NewItem").SharedProps.Caption = "New Contact List"
                Return True
            ' Only the exact string "Category" reaches this branch. A caller passing
            ' "EventCategory" matches nothing here and gets the False result.
            Case "Category"
                ComboLookup.LookupEventCategory(cboRecordList)
                dgList.DataSource = cboRecordList.DataSource
                ' The key is the bare "Category", but the lookup and caption are for event
                ' categories.
                MenuDockingManager.Tools("NewItem").SharedProps.Caption = "New Event Category"
                Return True
            ' Each Event* key from here to EventCancelReason has its own lookup and a caption that
            ' repeats the key with spaces added, so "EventInterestSource" gives "New Event
            ' Interest Source".
            Case "EventInterestSource"
                ComboLookup.LookupEventInterestSource(cboRecordList)
                dgList.DataSource = cboRecordList.DataSource
                MenuDockingManager.Tools("NewItem").SharedProps.Caption = "New Event Interest Source"
                Return True
            Case "EventLevel"
                ComboLookup.LookupEventLevel(cboRecordList)
                dgList.DataSource = cboRecordList.DataSource
                MenuDockingManager.Tools("NewItem").SharedProps.Caption = "New Event Level"
                Return True
            Case "EventSection"
                ComboLookup.LookupEventSection(cboRecordList)
                dgList.DataSource = cboRecordList.DataSource
                MenuDockingManager.Tools("NewItem").SharedProps.Caption = "New Event Section"
                Return True
            Case "EventType"
                ComboLookup.LookupEventType(cboRecordList)
                dgList.DataSource = cboRecordList.DataSource
                MenuDockingManager.Tools("NewItem").SharedProps.Caption = "New Event Type"
                Return True
            Case "EventPeriod"
                ComboLookup.LookupEventPeriod(cboRecordList)
                dgList.DataSource = cboRecordList.DataSource
                MenuDockingManager.Tools("NewItem").SharedProps.Caption = "New Event Period"
                Return True
            Case "Event"
                ' The bare "Event" key is separate from the Event* keys around it. Select Case
                ' matches whole strings, so "EventType" never lands in this branch.
                ComboLookup.LookupEvent(cboRecordList)
                dgList.DataSource = cboRecordList.DataSource
                MenuDockingManager.Tools("NewItem").SharedProps.Caption = "New Event"
                Return True
            Case "EventCancelReason"
                ComboLookup.LookupEventCancelReason(cboRecordList)
                dgList.DataSource = cboRecordList.DataSource
                MenuDockingManager.Tools("NewItem").SharedProps.Caption = "New Event Cancel Reason"
                Return True
            Case "Pupil"
                ' The list variable is declared inside each branch. A Case block has its own scope
                ' in Visual Basic, so the same name can hold a different element type in every
                ' search-driven branch without clashing.
                Dim list As List(Of dtoPupilLookup) = GetSearchInfoLines(FunctionKey, Searchinfo, Nothing)
                ComboLookup.LookupPupil(cboRecordList, list)
                dgList.DataSource = cboRecordList.DataSource
                Return True
            Case "Parent"
                Dim list As List(Of dtoParentLookup) = GetSearchInfoLines(FunctionKey, Searchinfo, Nothing)
                ComboLookup.LookupParent(cboRecordList, list)
                dgList.DataSource = cboRecordList.DataSource
                Return True
            Case "CRMAccount"
                ' The key carries a "CRM" prefix that the lookup and list type do not. CRMAccount
                ' uses LookupAccount with dtoAccountLookup, and CRMContact uses LookupContact with
                ' dtoContactLookup.
                Dim list As List(Of dtoAccountLookup) = GetSearchInfoLines(FunctionKey, Searchinfo, Nothing)
                ComboLookup.LookupAccount(cboRecordList, list)
                dgList.DataSource = cboRecordList.DataSource
                Return True
            Case "CRMContact"
                Dim list As List(Of dtoContactLookup) = GetSearchInfoLines(FunctionKey, Searchinfo, Nothing)
                ComboLookup.LookupContact(cboRecordList, list)
                dgList.DataSource = cboRecordList.DataSource
                Return True
            ' The individual and organisation payer keys use the same lookup and caption. The only
            ' difference is the FunctionKey passed to GetSearchInfoLines, which chooses the list
            ' that is loaded.
            Case "PupilPayerIndividual"
                ' Both payer branches declare their list as dtoDebtorLookup, so whatever
                ' GetSearchInfoLines returns for either payer key has to fit that single element
                ' type.
                Dim list As List(Of dtoDebtorLookup) = GetSearchInfoLines(FunctionKey, Searchinfo, Nothing)
                ComboLookup.LookupPupilPayer(cboRecordList, list)
                dgList.DataSource = cboRecordList.DataSource
                MenuDockingManager.Tools("NewItem").SharedProps.Caption = "New Payer"
                Return True
            Case "PupilPayerOrganisation"
                Dim list As List(Of dtoDebtorLookup) = GetSearchInfoLines(FunctionKey, Searchinfo, Nothing)
                ComboLookup.LookupPupilPayer(cboRecordList, list)
                dgList.DataSource = cboRecordList.DataSource
                MenuDockingManager.Tools("NewItem").SharedProps.Caption = "New Payer"
                Return True
            Case "School"
                ' School is a search-driven key that does set a caption, as do Governor, Creditor
                ' and the two payer keys.
                Dim list As List(Of dtoSchoolLookup) = GetSearchInfoLines(FunctionKey, Searchinfo, Nothing)
                ComboLookup.LookupSchool(cboRecordList, list)
                dgList.DataSource = cboRecordList.DataSource
                MenuDockingManager.Tools("NewItem").SharedProps.Caption = "New School"
                Return True
            Case "Remission"
                ComboLookup.LookupRemission(cboRecordList)
                dgList.DataSource = cboRecordList.DataSource
                MenuDockingManager.Tools("NewItem").SharedProps.Caption = "New Remission"
                Return True
            Case "RegisterKey"
                ComboLookup.LookupRegisterKey(cboRecordList)
                dgList.DataSource = cboRecordList.DataSource
                MenuDockingManager.Tools("NewItem").SharedProps.Caption = "New Register Key"
                Return True
            Case "RelationshipType"
                ComboLookup.LookupRelationshipType(cboRecordList, False)
                dgList.DataSource = cboRecordList.DataSource
                MenuDockingManager.Tools("NewItem").SharedProps.Caption = "New Relationship Type"
                Return True
            Case "Sponsor"
                ComboLookup.LookupSponsor(cboRecordList)
                dgList.DataSource = cboRecordList.DataSource
                MenuDockingManager.Tools("NewItem").SharedProps.Caption = "New Sponsor"
                Return True
            Case "Subsidy"
                ComboLookup.LookupSubsidy(cboRecordList)
                dgList.DataSource = cboRecordList.DataSource
                MenuDockingManager.Tools("NewItem").SharedProps.Caption = "New Subsidy"
                Return True
            Case "CreditReason"
                ComboLookup.LookupCreditReason(cboRecordList)
                dgList.DataSource = cboRecordList.DataSource
                MenuDockingManager.Tools("NewItem").SharedProps.Caption = "New Credit Reason"
                Return True
            Case "SchoolType"
                ComboLookup.LookupSchoolType(cboRecordList)
                dgList.DataSource = cboRecordList.DataSource
                MenuDockingManager.Tools("NewItem").SharedProps.Caption = "New School Type"
                Return True
            Case "Department"
                ComboLookup.LookupDepartment(cboRecordList)
                dgList.DataSource = cboRecordList.DataSource
                ' This mirrors "Area": only Rapt labels department records "Borough".
                Select Case Common.Product.ProductID
                    ' For example, key "Department" sets "New Borough" under Rapt and "New
                    ' Department" under any other product, while key "Borough" sets "New Borough"
                    ' in every case.
                    Case TortenixProductID.Rapt
                        MenuDockingManager.Tools("NewItem").SharedProps.Caption = "New Borough"
                    Case Else
                        MenuDockingManager.Tools("NewItem").SharedProps.Caption = "New Department"
                End Select

                Return True
            Case "Borough"
                ' This uses the same lookup as "Department" but always shows "New Borough",
                ' whatever the product.
                ComboLookup.LookupDepartment(cboRecordList)
                dgList.DataSource = cboRecordList.DataSource
                MenuDockingManager.Tools("NewItem").SharedProps.Caption = "New Borough"
                Return True
            Case "Subject"
                ComboLookup.LookupSubject(cboRecordList)
                dgList.DataSource = cboRecordList.DataSource
                MenuDockingManager.Tools("NewItem").SharedProps.Caption = "New Subject"
                Return True
            Case "Prospectus"
                ComboLookup.LookupProspectus(cboRecordList)
                dgList.DataSource = cboRecordList.DataSource
                MenuDockingManager.Tools("NewItem").SharedProps.Caption = "New Prospectus"
                Return True
            Case "Teacher"
                ComboLookup.LookupTeacher(cboRecordList)
                dgList.DataSource = cboRecordList.DataSource
                ' The noun comes from FunctionName, unlike TeacherContract further down, which
                ' uses the literal "Teacher".
                MenuDockingManager.Tools("NewItem").SharedProps.Caption = "New " & FunctionName("Teacher")
                Return True
            Case "PayScale"
                ComboLookup.LookupPayScale(cboRecordList)
                dgList.DataSource = cboRecordList.DataSource
                ' The caption is plural ("Pay Scales"), unlike most captions here. TeacherContract
                ' also uses a plural.
                MenuDockingManager.Tools("NewItem").SharedProps.Caption = "New Pay Scales"
                Return True
            Case "TeacherContract"
                ComboLookup.LookupTeacherContract(cboRecordList)
                dgList.DataSource = cboRecordList.DataSource
                MenuDockingManager.Tools("NewItem").SharedProps.Caption = "New Teacher Contracts"
                Return True
            Case "VATCode"
                ' The Case string is "VATCode" while the lookup is spelled LookupVatCode. Only the
                ' Case text has to match callers, and with binary comparison a key of "VatCode"
                ' would not reach this branch.
                ComboLookup.LookupVatCode(cboRecordList)
                dgList.DataSource = cboRecordList.DataSource
                MenuDockingManager.Tools("NewItem").SharedProps.Caption = "New VAT Code"
                Return True
            ' Opportunity is the last recognised key. Any value not matched by this point leaves
            ' the Select and reaches the False result below, with the grid binding and the caption
            ' left as they were.
            Case "Opportunity"
                ComboLookup.LookupOpportunity(cboRecordList)
                dgList.DataSource = cboRecordList.DataSource
                MenuDockingManager.Tools("NewItem").SharedProps.Caption = "New Opportunity"
                Return True

        End Select
        ' An unrecognised key changes neither the grid's binding nor the caption. Callers can use
        ' the False result to tell that nothing was loaded.
        Return False
    End Function

End Class
