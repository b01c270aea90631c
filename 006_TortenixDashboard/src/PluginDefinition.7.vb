' Routes a menu command key to the window that handles it, so the host can open any screen of this
' module through one call. The host passes DisplayForms a function key together with a display
' mode, a record id and a lookup data source. The key is matched against string labels, and the
' matching branch builds a form and opens it. Maintenance screens get the three pass-through
' values, and shared report forms get a fixed selector such as a SchoolCentre member or a party
' letter. Other windows open with Show, ShowDialog or a start method of their own, and only the
' ImportPayerBilling branch consults the application's open forms before creating anything.
Imports Tortenix.CoreV4
Imports Tortenix.Core
Imports Tortenix.Models
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinTree
Imports System.Windows.Forms

Partial Public Class PluginDefinition
    Implements IPluginDefinitionInterface

    ''' <summary>
    ''' Whom an activity plan or unscheduled requirements report covers. School and Centre carry the
    ''' contact category values that frmPrintActivityPlan.Display and frmPrintUnscheduledRequirement.Display
    ''' test for (8 and 16); any other value selects groups.
    ''' </summary>
    Public Enum SchoolCentre
        ''' <summary>
        ''' Group is 0, the default value of any SchoolCentre variable, so a field or argument that
        ''' was never assigned selects groups. The GroupActivityPlan and
        ''' GroupUnscheduledRequirements cases pass this member by name.
        ''' </summary>
        Group = 0
        ''' <summary>
        ''' The cases below use School and Centre by name, never as the numbers 8 and 16.
        ''' Renumbering a member here therefore changes what every one of those callers passes to
        ''' the report forms.
        ''' </summary>
        School = 8
        Centre = 16
    End Enum

    ''' <summary>
    ''' Maps a menu FunctionKey to the window it opens. Maintenance screens get dspType, id and
    ''' LookupViewDatasource passed through unchanged. Reports, imports and processing windows take
    ''' none of these. A key with no matching label falls to Case Else, which shows a message
    ''' instead of throwing.
    ''' </summary>
    Public Sub DisplayForms(FunctionKey As String, Param As String, id As Guid, dspType As formDisplayType, LookupViewDatasource As Object) Implements IPluginDefinitionInterface.DisplayForms

        ' Cases are tried from top to bottom and the first matching label wins. A label entered
        ' twice would only ever run the upper branch, so check for an existing label before adding
        ' one. Each Case body is its own block scope, which is why names like frm can be declared
        ' again in every branch.
        Select Case FunctionKey

            ' Labels are compared under the project's Option Compare setting. With the default
            ' Binary setting the match is exact and case-sensitive, so "users" would not reach
            ' this branch and would fall to Case Else.
            Case "Users"
                ' dspType, id and LookupViewDatasource are not checked in this method. An empty
                ' Guid or a Nothing lookup source reaches the form unchanged, and the form alone
                ' decides what they mean.
                Dim frmU As New frmUser
                ' Maintenance screens receive the display mode, the record id and the lookup
                ' source unchanged. The form decides which record to load and how.
                frmU.Display(dspType, id, LookupViewDatasource)

            ' Any change to how user groups open must also be made in the UserGroup branch further
            ' down, or the two keys will start opening the screen differently.
            Case "UserGroups"
                Dim frmUG As New frmUserGroup
                frmUG.Display(dspType, id, LookupViewDatasource)


            ' Activity, ActivityGroup, ActivityClassification and ActivityRate each open a
            ' maintenance form named after the key, with the standard three pass-through values.
            Case "Activity"
                Dim frmA As New frmActivity
                frmA.Display(dspType, id, LookupViewDatasource)

            Case "ActivityGroup"
                Dim frmAG As New frmActivityGroup
                frmAG.Display(dspType, id, LookupViewDatasource)

            Case "ActivityClassification"
                Dim frmAC As New frmActivityClassification
                frmAC.Display(dspType, id, LookupViewDatasource)

            Case "ActivityRate"
                Dim frmAC As New frmActivityRate
                frmAC.Display(dspType, id, LookupViewDatasource)

            ' The key AgedDebtAnalysis differs from the form name frmPrintAgedDebtorAnalysis, so
            ' search by the key string when tracing which menu command opens this report.
            Case "AgedDebtAnalysis"
                Dim frmAgedDebtorAnalysis As New frmPrintAgedDebtorAnalysis
                ' Report and processing windows open modelessly with Show, so DisplayForms returns
                ' straight away. Each call creates a new instance, so choosing the same command
                ' twice opens a second window. ImportPayerBilling is the only branch here that
                ' reuses an open window.
                frmAgedDebtorAnalysis.Show()


            ' Export, sync and import windows such as this one receive none of the caller's
            ' values. Whatever they act on is chosen inside the window after it opens.
            Case "GiftAidExport"
                Dim frmGiftAid As New frmGiftAidExport
                frmGiftAid.Show()

            Case "SyncExternalPupil"
                Dim frm As New frmSyncExternalPupil
                frm.Show()

            Case "ImportBadDebt"
                Dim frm As New frmImportBadDebt
                frm.Show()

            ' UpdatePupilUPNs opens frmUpdatePupils; the key names the task rather than the form.
            Case "UpdatePupilUPNs"
                Dim frm As New frmUpdatePupils
                frm.Show()

            ' CoachRoute is a maintenance screen among report and processing keys, so unlike its
            ' neighbours it receives dspType, id and the lookup source.
            Case "CoachRoute"
                Dim frm As New frmCoachRoute
                frm.Display(dspType, id, LookupViewDatasource)
            Case "DebtorBalances"
                Dim frm As New frmPrintDebtorsBalances
                frm.Show()

            Case "AllocateDebtorTransactions"
                Dim frm As New frmAllocateDebtorTransactions
                ' ShowDialog is modal. DisplayForms does not return until this window is closed,
                ' and only one can be open from this path at a time.
                frm.ShowDialog()

            Case "EnterSchoolTuitionApplication"
                ' The first argument is "S" for the school cases and "C" for the centre cases. The
                ' second is False for tuition applications and True for course applications. All
                ' four entry commands share frmPupilApplication and differ only in these two
                ' values.
                Dim frmPupilApp As New frmPupilApplication("S", False)
                ' When CanShow is False, the form is created but never shown and no application is
                ' started.
                If frmPupilApp.CanShow Then
                    ' Show runs before NewApplication, so the blank application is started on a
                    ' window that is already visible.
                    frmPupilApp.Show()
                    frmPupilApp.NewApplication()
                End If

            ' The centre tuition branch repeats the school one with "C". Keep all four application
            ' branches in step if the CanShow test or the Show-then-NewApplication order changes.
            Case "EnterCentreTuitionApplication"
                Dim frmPupilApp As New frmPupilApplication("C", False)
                If frmPupilApp.CanShow Then
                    frmPupilApp.Show()
                    frmPupilApp.NewApplication()
                End If
            ' Example: this branch builds frmPupilApplication("S", True), while
            ' EnterCentreTuitionApplication above builds ("C", False). The two values are
            ' independent, which gives the four combinations the four keys cover.
            Case "EnterSchoolCourseApplication"
                Dim frmPupilApp As New frmPupilApplication("S", True)
                If frmPupilApp.CanShow Then
                    frmPupilApp.Show()
                    frmPupilApp.NewApplication()
                End If

            Case "EnterCentreCourseApplication"
                Dim frmPupilApp As New frmPupilApplication("C", True)
                If frmPupilApp.CanShow Then
                    frmPupilApp.Show()
                    frmPupilApp.NewApplication()
                End If

            Case "EnterResourceApplication"
                ' Unlike the pupil application cases, there is no CanShow check here. The window
                ' is always shown before NewApplication.
                Dim frmResourceApp As New frmResourceApplication
                frmResourceApp.Show()
                frmResourceApp.NewApplication()


            ' UpdateTeacherActivities opens modelessly. The menu stays usable while it is open,
            ' and nothing here stops a second copy from running beside the first.
            Case "UpdateTeacherActivities"
                Dim frmUpdateTeachers As New frmUpdateTeacherActivities
                frmUpdateTeachers.Show()

            Case "ContractRate"
                Dim frmContractRate As New frmContractRate
                frmContractRate.Display(dspType, id, LookupViewDatasource)

            Case "LeaveReason"
                Dim frmLeaveReason As New frmLeaveReason
                frmLeaveReason.Display(dspType, id, LookupViewDatasource)


            ' TaskResult opens frmTaskResults, a maintenance screen that takes the standard
            ' pass-through values.
            Case "TaskResult"
                Dim frm As New frmTaskResults
                frm.Display(dspType, id, LookupViewDatasource)


            Case "Assessment"
                Dim frm As New frmAssessment
                frm.Display(dspType, id, LookupViewDatasource)

            Case "SchoolContractSummary"
                Dim frm As New frmSchoolContractSummary
                frm.Show()


            Case "CentreSchedule"
                Dim frm As New frmPrintCentreSchedules
                frm.Show()

            Case "TeacherAdmissionLetter"
                Dim frm As New frmPrintTeacherAdmissionLetter
                frm.Show()

            ' Six keys share frmPrintPupilRegister: TeacherPupilList with PupilListByTeacher,
            ' TeacherPupilContactList with PupilContactList, SchoolPupilList with
            ' PupilListBySchool, CentrePupilList with PupilListByCentre,
            ' CentrePupilListByPupilSchool with PupilListByPupilSchool, and Register with
            ' PupilRegisterByTeacher.
            Case "TeacherPupilList"
                Dim frm As New frmPrintPupilRegister
                ' One report form serves several commands. The ReportNameEnum value passed to
                ' Display chooses which register or list it produces.
                frm.Display(frmPrintPupilRegister.ReportNameEnum.PupilListByTeacher)

            Case "TeacherPupilContactList"
                Dim frm As New frmPrintPupilRegister
                frm.Display(frmPrintPupilRegister.ReportNameEnum.PupilContactList)

            Case "SchoolPupilList"
                Dim frm As New frmPrintPupilRegister
                frm.Display(frmPrintPupilRegister.ReportNameEnum.PupilListBySchool)

            Case "CentrePupilList"
                Dim frm As New frmPrintPupilRegister
                frm.Display(frmPrintPupilRegister.ReportNameEnum.PupilListByCentre)

            ' PrintCourseList sits among the register keys but uses its own form,
            ' frmPrintPupilCourseList, whose Display is called with no selector.
            Case "PrintCourseList"
                Dim frm As New frmPrintPupilCourseList
                frm.Display()

            Case "CentrePupilListByPupilSchool"
                Dim frm As New frmPrintPupilRegister
                frm.Display(frmPrintPupilRegister.ReportNameEnum.PupilListByPupilSchool)


            ' Register passes PupilRegisterByTeacher, the only register selector among the six
            ' keys that share this form. The other five pass list selectors.
            Case "Register"
                Dim frm As New frmPrintPupilRegister
                frm.Display(frmPrintPupilRegister.ReportNameEnum.PupilRegisterByTeacher)

            ' Rediarise opens frmRediarise modelessly with no arguments, like the reports around
            ' it.
            Case "Rediarise"
                Dim frm As New frmRediarise
                frm.Show()

            ' The school schedule, advice and SLA reports each have their own form. SchoolAdvice
            ' opens frmPrintServiceAdvice, so its key and form names differ.
            Case "SchoolSchedule"
                Dim frm As New frmPrintSchoolSchedules
                frm.Show()

            Case "SchoolAdvice"
                Dim frm As New frmPrintServiceAdvice
                frm.Show()

            Case "SchoolSLA"
                Dim frm As New frmPrintSchoolSLA
                frm.Show()


            ' The three analysis reports here (tuition credit, teacher pupil and school pupil)
            ' each use a separate form. The activity analysis keys further down instead share one
            ' form and pass a selector.
            Case "TuitionCreditAnalysis"
                Dim frm As New frmPrintTuitionCreditAnalysis
                frm.Show()

            Case "TeacherPupilAnalysis"
                Dim frm As New frmPrintTeacherPupilAnalysis
                frm.Show()

            Case "SchoolPupilAnalysis"
                Dim frm As New frmPrintSchoolPupilAnalysis
                frm.Show()

            Case "NonWorkingTime"
                Dim frmNonWorkingTime As New frmNonWorkingTime
                ' Modal, like the other ShowDialog branches. The caller is blocked until the
                ' non-working-time window closes.
                frmNonWorkingTime.ShowDialog()


            ' ContactProfileDefaults opens modelessly, unlike the parameter windows further down,
            ' which are modal.
            Case "ContactProfileDefaults"
                Dim frm As New frmContactProfileDefaults
                frm.Show()

            Case "SchoolActivityPlan"
                Dim frmActivityPlan As New frmPrintActivityPlan
                ' The SchoolCentre value chooses whether the activity plan covers schools, centres
                ' or groups. The three plan commands differ only in this value.
                frmActivityPlan.Display(SchoolCentre.School)

            ' CentreActivityPlan passes SchoolCentre.Centre, which is 16 as declared above.
            Case "CentreActivityPlan"
                Dim frmActivityPlan As New frmPrintActivityPlan
                frmActivityPlan.Display(SchoolCentre.Centre)

            ' GroupActivityPlan passes SchoolCentre.Group, which is 0, the same value an unset
            ' SchoolCentre would hold.
            Case "GroupActivityPlan"
                Dim frmActivityPlan As New frmPrintActivityPlan
                frmActivityPlan.Display(SchoolCentre.Group)

            Case "PrintTeacherAnnualSummary"
                Dim frmPrintTeacherAnnual As New frmPrintTeacherAnnualSummary
                frmPrintTeacherAnnual.Show()

            Case "PrintTeacherSchedule"
                Dim frm As New frmPrintTeacherSchedules
                frm.Show()

            Case "PrintSchoolSessionDeliveryAnalysis"
                Dim frmPrintSessionAnalysis As New frmPrintSchoolSessionDeliveryAnalysis
                frmPrintSessionAnalysis.Show()


            ' The four event report keys (register, group register, schedule and teacher list)
            ' each open their own form modelessly and take no selector.
            Case "PrintEventRegister"
                Dim frmEventRegister As New frmPrintEventRegister
                frmEventRegister.Show()

            Case "PrintEventGroupRegister"
                Dim frmPrintEventGroup As New frmPrintEventGroupRegister
                frmPrintEventGroup.Show()

            Case "PrintEventSchedule"
                Dim frmPrintEventSchedual As New frmPrintEventSchedule
                frmPrintEventSchedual.Show()

            Case "PrintEventTeacherList"
                Dim frmEventTeacherList As New frmPrintEventTeacherList
                frmEventTeacherList.Show()

            ' TimesheetClaim opens frmPrintTimeSheets. The timesheet entry screen is the separate
            ' EnterTimesheets key further down.
            Case "TimesheetClaim"
                Dim frm As New frmPrintTimeSheets
                frm.Show()

            ' PrintUnallocatedLesson opens the lessons report. The similarly named pupil report is
            ' reached through UnallocatedPupil and PrintUnallocatedPupils.
            Case "PrintUnallocatedLesson"
                Dim frm As New frmPrintUnallocatedLessons
                frm.Show()

            Case "UnallocatedPupil"
                Dim frm As New frmPrintUnallocatedPupils
                frm.Show()

            Case "PrintWaitingList"
                Dim frm As New frmPrintWaitingList
                frm.Show()

            Case "GroupSchedule"
                Dim frm As New frmPrintGroupSchedule
                frm.Show()

            Case "PrintTeacherAgreement"
                Dim frm As New frmPrintTeacherAgreement
                frm.Show()

            ' PrintTeacherDBS and PrintExternalBadDebt are plain reports opened with Show and no
            ' arguments.
            Case "PrintTeacherDBS"
                Dim frm As New frmPrintTeacherDBS
                frm.Show()

            Case "PrintExternalBadDebt"
                Dim frm As New frmPrintExternalBadDebt
                frm.Show()


            ' GovSchoolSummary opens frmPrintGovSchoolSummary. The other Gov reports are
            ' PrintGovComposition and GovMettings further down.
            Case "GovSchoolSummary"
                Dim frmPrintSchoolSummary As New frmPrintGovSchoolSummary
                frmPrintSchoolSummary.Show()

            Case "PrintTeacherContract"
                Dim frmPrintTeacherContract As New frmPrintTeacherContract
                frmPrintTeacherContract.Show()

            Case "PrintUnscheduledRequirements"
                Dim frm As New frmPrintUnscheduledRequirement
                ' The unscheduled requirements report takes the same SchoolCentre value as the
                ' activity plan. School, centre and group commands share the form.
                frm.Display(SchoolCentre.School)


            ' The school variant of this report has the key PrintUnscheduledRequirements, not
            ' SchoolUnscheduledRequirements, so the three keys do not follow one naming pattern. A
            ' menu entry must use the exact string.
            Case "CentreUnscheduledRequirements"
                Dim frm As New frmPrintUnscheduledRequirement
                frm.Display(SchoolCentre.Centre)

            ' Example: GroupUnscheduledRequirements passes SchoolCentre.Group, so the form
            ' receives 0.
            Case "GroupUnscheduledRequirements"
                Dim frm As New frmPrintUnscheduledRequirement
                frm.Display(SchoolCentre.Group)


            Case "EnterSchoolPupilWaitingList"
                ' "S" here and "C" in the centre case select the waiting list kind. This branch
                ' calls only NewApplication and never Show.
                Dim frm As New frmPupilWaitingList("S")
                frm.NewApplication()


            ' The centre waiting list passes "C". Because this method never calls Show for it, any
            ' window for it has to be opened by the form itself.
            Case "EnterCentrePupilWaitingList"
                Dim frm As New frmPupilWaitingList("C")
                frm.NewApplication()

            Case "EnterGroupWaitingList"
                ' As with the pupil waiting lists, only NewApplication is called here.
                Dim frm As New frmGroupWaitingList
                frm.NewApplication()

            ' EnterTuitionBatch opens a batch entry window with Show. Unlike the single
            ' application keys above, it does not call NewApplication.
            Case "EnterTuitionBatch"
                Dim frm As New frmTuitionBatch
                frm.Show()


            Case "ProgressSchedules"
                Dim frm As New frmProgressSchedules
                frm.Show()

            ' PupilAssessmentAnalysis opens frmAttainmentAnalysis, so the key and form names
            ' differ.
            Case "PupilAssessmentAnalysis"
                Dim frm As New frmAttainmentAnalysis
                frm.Show()

            Case "KS2IVTAnalysis"
                Dim frm As New frmKS2IVTAnalysis
                frm.Show()

            ' EnterPupilSubscriptionApplication shows its form without a CanShow test and without
            ' calling NewApplication, unlike the pupil application keys.
            Case "EnterPupilSubscriptionApplication"
                Dim frm As New frmPupilSubscriptionApplication
                frm.Show()

            Case "PrintActivityAnalysis"
                Dim frm As New frmPrintActivityAnalysis
                ' This report is selected by the strings "S", "C" and "G", not the SchoolCentre
                ' enum used by the plan and requirement reports. The strings must be values that
                ' frmPrintActivityAnalysis.Display accepts.
                frm.Display("S")

            ' Example: CentreActivityAnalysis passes "C" and GroupActivityAnalysis passes "G", so
            ' the three analysis keys differ only in that one letter.
            Case "CentreActivityAnalysis"
                Dim frmAc As New frmPrintActivityAnalysis
                frmAc.Display("C")

            Case "GroupActivityAnalysis"
                Dim frm As New frmPrintActivityAnalysis
                frm.Display("G")

            Case "PrintUnallocatedPupils"
                ' This is the same report form as the UnallocatedPupil case.
                Dim frm As New frmPrintUnallocatedPupils
                frm.Show()


            ' PayScale and TeacherContract are maintenance screens. The teacher contract report is
            ' the separate PrintTeacherContract key.
            Case "PayScale"
                Dim frmPayScale As New frmPayScale
                frmPayScale.Display(dspType, id, LookupViewDatasource)

            Case "TeacherContract"
                Dim frmTeacherContract As New frmTeacherContract
                frmTeacherContract.Display(dspType, id, LookupViewDatasource)

            ' The pay claim keys ClaimPreList, ClaimReport, ClaimAdvice, ClaimPreAdvice,
            ' ExportClaim and ClaimSummary each open a separate form. PrepareClaim, PrepareClaims
            ' and ProcessPayClaims sit further down.
            Case "ClaimPreList"
                Dim frm As New frmPrintPayClaimPreList
                frm.Show()

            Case "ClaimReport"
                Dim frm As New frmPrintPayClaimReport
                frm.Show()

            Case "ClaimAdvice"
                Dim frm As New frmPrintPayClaimAdvice
                frm.Show()

            Case "ClaimPreAdvice"
                Dim frm As New frmPrintPayClaimPreAdvice
                frm.Show()

            Case "ExportClaim"
                Dim frm As New frmExportPayClaims
                frm.Show()

            Case "ClaimSummary"
                Dim frm As New frmPrintPayClaimSummary
                frm.Show()


            ' CreditAnalysis opens frmPrintCreditAnalysis. The tuition credit analysis above is a
            ' different key and form.
            Case "CreditAnalysis"
                Dim frm As New frmPrintCreditAnalysis
                frm.Show()


            ' CreditReason is a lookup maintenance screen and receives the standard pass-through
            ' values.
            Case "CreditReason"
                Dim frmCreditReason As New frmCreditReason
                frmCreditReason.Display(dspType, id, LookupViewDatasource)

            Case "CreditRegister"
                Dim frm As New frmPrintCreditRegister
                frm.Show()

            ' The caller's dspType, id and lookup source are not handed on here. The form gets a
            ' fixed False and Nothing whatever the menu passed.
            Case "DebtorAllowanceLetter"
                Dim frm As New frmPrintDebtorAllowanceLetter
                ' This report is opened through Display with fixed arguments rather than Show.
                frm.Display(False, Nothing)

            Case "DebtAllowanceListing"
                Dim frm As New frmPrintDebtAllowanceListing
                frm.Show()

            ' DebtorStatement and DebtAllowanceListing open modelessly with no arguments.
            Case "DebtorStatement"
                Dim frm As New frmPrintDebtorStatement
                frm.Show()


            Case "Genre"
                Dim frmG As New frmGenre
                frmG.Display(dspType, id, LookupViewDatasource)

            ' GroupMemberList opens frmPrintGroupMember. Group and Subscription below are
            ' maintenance screens.
            Case "GroupMemberList"
                Dim frm As New frmPrintGroupMember
                frm.Show()


            Case "Group"
                Dim frmGroup As New frmGroup
                frmGroup.Display(dspType, id, LookupViewDatasource)

            Case "Subscription"
                Dim frmSubscription As New frmSubscription
                frmSubscription.Display(dspType, id, LookupViewDatasource)


            ' ExternalSync opens frmExternalSync. The pupil sync and resource sync windows are the
            ' separate SyncExternalPupil and ResourceSync keys.
            Case "ExternalSync"
                Dim frmX As New frmExternalSync
                frmX.Show()

            Case "GroupRegister"
                Dim frmGroupRegister As New frmPrintGroupRegister
                frmGroupRegister.Show()

            Case "ExtractGroup"
                Dim frmGroupExtract As New frmExtractGroups
                frmGroupExtract.Show()

            ' The resource reports from HireAgreement to UnsignedHireAgreement each open their own
            ' form. ResourceOnHire opens frmPrintResourcesOnHire and ResourceStockReport opens
            ' frmPrintResourceStock, so key and form names do not match exactly.
            Case "HireAgreement"
                Dim frmPrintHire As New frmPrintHireAgreement
                frmPrintHire.Show()

            Case "ResourceDisposal"
                Dim frmPrintResourceDisposal As New frmPrintResourceDisposal
                frmPrintResourceDisposal.Show()

            Case "ResourceOnHire"
                Dim frmPrintResourceOnHire As New frmPrintResourcesOnHire
                frmPrintResourceOnHire.Show()

            Case "ResourceStockReport"
                Dim frmStockReport As New frmPrintResourceStock
                frmStockReport.Show()

            Case "UnsignedHireAgreement"
                Dim frmUnsignedHireReport As New frmPrintUnsignedHireAgreements
                frmUnsignedHireReport.Show()

            ' ExtractResource opens frmExtractResources.
            Case "ExtractResource"
                Dim frmResouceExtract As New frmExtractResources
                frmResouceExtract.Show()


            Case "PupilHire"
                Dim frmResourceHireLoan As New frmResourceHireLoan
                ' The first argument chooses the party: "P" pupil, "S" school, "X" school for a
                ' pupil, "C" centre, "G" group and "T" teacher. The second is True for the hire
                ' cases and False for the loan cases. All twelve hire and loan commands share
                ' frmResourceHireLoan.
                frmResourceHireLoan.Display("P", True)

            Case "SchoolHire"
                Dim frmResourceHireLoan As New frmResourceHireLoan
                frmResourceHireLoan.Display("S", True)

            ' Example: SchoolHireForPupil passes ("X", True) and SchoolLoanForPupil passes ("X",
            ' False). The same letter with the flag flipped turns a hire into a loan.
            Case "SchoolHireForPupil"
                Dim frmResourceHireLoan As New frmResourceHireLoan
                frmResourceHireLoan.Display("X", True)

            Case "CentreHire"
                Dim frmResourceHireLoan As New frmResourceHireLoan
                frmResourceHireLoan.Display("C", True)

            Case "GroupHire"
                Dim frmResourceHireLoan As New frmResourceHireLoan
                frmResourceHireLoan.Display("G", True)

            Case "TeacherHire"
                Dim frmResourceHireLoan As New frmResourceHireLoan
                frmResourceHireLoan.Display("T", True)


            ' The six loan branches repeat the party letters of the hire branches in the same
            ' order, each with False as the second argument.
            Case "PupilLoan"
                Dim frmResourceHireLoan As New frmResourceHireLoan
                frmResourceHireLoan.Display("P", False)

            Case "SchoolLoan"
                Dim frmResourceHireLoan As New frmResourceHireLoan
                frmResourceHireLoan.Display("S", False)

            Case "SchoolLoanForPupil"
                Dim frmResourceHireLoan As New frmResourceHireLoan
                frmResourceHireLoan.Display("X", False)

            Case "CentreLoan"
                Dim frmResourceHireLoan As New frmResourceHireLoan
                frmResourceHireLoan.Display("C", False)

            Case "GroupLoan"
                Dim frmResourceHireLoan As New frmResourceHireLoan
                frmResourceHireLoan.Display("G", False)

            Case "TeacherLoan"
                Dim frmResourceHireLoan As New frmResourceHireLoan
                frmResourceHireLoan.Display("T", False)


            ' LedgerCode is a maintenance screen with the standard pass-through values.
            Case "LedgerCode"
                Dim frmLedgerCode As New frmLedgerCode
                frmLedgerCode.Display(dspType, id, LookupViewDatasource)


            ' InvoiceRegister, JournalAnalysis and JournalRegister are plain reports opened with
            ' Show.
            Case "InvoiceRegister"
                Dim frm As New frmPrintInvoiceRegister
                frm.Show()


            Case "JournalAnalysis"
                Dim frm As New frmPrintJournalAnalysis
                frm.Show()

            Case "JournalRegister"
                Dim frm As New frmPrintJournalRegister
                frm.Show()


            ' MergeDuplicateContacts calls the form's parameterless Display. The MergePupils key
            ' opens the same class another way.
            Case "MergeDuplicateContacts"
                Dim frmMerge As New frmMergeContacts
                frmMerge.Display()

            Case "DatabaseUtility"
                Dim frmDatabaseUtility As New frmDatabaseUtility
                frmDatabaseUtility.Show()

            ' OverdueLetter opens frmPrintOverdueLetter with no arguments.
            Case "OverdueLetter"
                Dim frmOverdueLetter As New frmPrintOverdueLetter
                frmOverdueLetter.Show()

            Case "ParameterFinance"
                Dim frm As New frmParameterFinance
                ' The parameter windows (finance, portal, event, education) all open modally.
                ' Settings are therefore finished before control returns to the menu.
                frm.ShowDialog()

            Case "ParameterPortal"
                Dim frm As New frmParameterPortal
                frm.ShowDialog()

            Case "ParameterEvent"
                Dim frm As New frmParameterEvent
                frm.ShowDialog()


            ' PayerConfirmation opens frmPrintPupilPayerConfirmation.
            Case "PayerConfirmation"
                Dim frm As New frmPrintPupilPayerConfirmation
                frm.Show()

            ' PrintCredits and PrintInvoices each open their own print form with Show.
            Case "PrintCredits"
                Dim frmPrintCredits As New frmPrintCredits
                frmPrintCredits.Show()


            Case "PrintInvoices"
                Dim frmPrintInvoices As New frmPrintInvoices
                frmPrintInvoices.Show()

            Case "PupilPayerIndividual"
                ' True selects the individual payer screen; the PupilPayerOrganisation case passes
                ' False to the same form class.
                Dim frmPupilPayer As New frmPupilPayer(True)
                frmPupilPayer.Display(dspType, id, LookupViewDatasource)

            ' Example: PupilPayerOrganisation builds frmPupilPayer(False) and then passes the same
            ' three values as the individual branch, so only the constructor flag differs.
            Case "PupilPayerOrganisation"
                Dim frmPupilPayer As New frmPupilPayer(False)
                frmPupilPayer.Display(dspType, id, LookupViewDatasource)


            ' The receipt register, summary and analysis reports each use their own form.
            Case "ReceiptRegister"
                Dim frm As New frmPrintReceiptRegister
                frm.Show()


            Case "ReceiptSummary"
                Dim frm As New frmPrintReceiptSummary
                frm.Show()


            Case "ReceiptAnalysis"
                Dim frm As New frmPrintReceiptAnalysis
                frm.Show()


            ' Remission and Subsidy are maintenance screens. The remission reports are
            ' RemissionAnalysis here, plus PupilRemissionListing and PrintPayerRemissions further
            ' down.
            Case "Remission"
                Dim frmRemission As New frmRemission
                frmRemission.Display(dspType, id, LookupViewDatasource)


            Case "RemissionAnalysis"
                Dim frm As New frmPrintRemissionAnalysis
                frm.Show()

            Case "Subsidy"
                Dim frmSubsidy As New frmSubsidy
                frmSubsidy.Display(dspType, id, LookupViewDatasource)

            ' EnterManualInvoice opens with Show. The manual credit, credit submission and credit
            ' authorisation keys below instead call a parameterless Display on their forms.
            Case "EnterManualInvoice"
                Dim frm As New frmEnterManualInvoices
                frm.Show()

            Case "EnterManualCredit"
                Dim frm As New frmEnterManualCredits
                frm.Display()

            Case "EnterManualCreditSubmission"
                Dim frm As New frmEnterManualCreditsSubmission
                frm.Display()

            ' CreditAuthorisation opens frmDLCreditAuthorisation, so key and form names differ.
            Case "CreditAuthorisation"
                Dim frm As New frmDLCreditAuthorisation
                frm.Display()


            Case "EnterReceipt"
                Dim frm As New frmEnterReceipts
                ' Only EnterReceipts is called; this branch has no Show or Display call.
                frm.EnterReceipts()

            ' BankingPreList, AllocateSlip and BankingList each open their own window.
            ' AllocateSlip opens frmAllocateBankPayingInSlip.
            Case "BankingPreList"
                Dim frm As New frmPrintBankingPreList
                frm.Show()

            Case "AllocateSlip"
                Dim frm As New frmAllocateBankPayingInSlip
                frm.Show()

            Case "BankingList"
                Dim frm As New frmPrintBankingList
                frm.Show()


            ' The direct debit keys open separate modeless windows, and nothing in this method
            ' makes one wait for another. Any required order is left to the user and the forms.
            Case "ProcessLatePayment"
                Dim frm As New frmProcessLatePayment
                frm.Show()

            Case "DirectDebitListing"
                Dim frm As New frmPrintDirectDebitListing
                frm.Show()

            Case "ProcessDirectDebit"
                Dim frm As New frmProcessDirectDebit
                frm.Show()

            Case "CalculateDirectDebits"
                Dim frm As New frmCalculateDirectDebits
                frm.Show()

            ' ExportDirectDebit opens frmReProduceDirectDebitExport, so key and form names differ.
            Case "ExportDirectDebit"
                Dim frm As New frmReProduceDirectDebitExport
                frm.Show()

            ' CalculateSchoolBilling, RaiseSchoolInvoice, ProcessBill and ExportBilling each open
            ' a separate modeless window. ProcessBill and ExportBilling use the internal school
            ' bill forms.
            Case "CalculateSchoolBilling"
                Dim frmB As New frmCalculateSchoolBilling
                frmB.Show()

            Case "RaiseSchoolInvoice"
                Dim frmB As New frmRaiseSchoolInvoice
                frmB.Show()

            Case "ProcessBill"
                Dim frmB As New frmProcessInternalSchoolBill
                frmB.Show()

            Case "ExportBilling"
                Dim frmB As New frmExportInternalSchoolBill
                frmB.Show()

            ' The payer billing keys (calculate, print, invoice sets, ledger charges and raise
            ' invoice) follow the same pattern, each window opened on its own with no arguments.
            Case "CalculatePayerBilling"
                Dim frmB As New frmCalculatePayerBilling
                frmB.Show()

            Case "PrintPayerBilling"
                Dim frmP As New frmPrintPayerBilling
                frmP.Show()

            Case "PrintInvoiceSets"
                Dim frmP As New frmPrintInvoiceSets
                frmP.Show()

            Case "PrintLedgerCharges"
                Dim frmP As New frmPrintLedgerCharges
                frmP.Show()

            Case "RaisePayerInvoice"
                Dim frmB As New frmRaisePayerInvoice
                frmB.Show()

            Case "PrintSummons"
                Dim frmPrintSummons As New frmPrintSummons
                frmPrintSummons.Show()

            ' ExtractPayer opens frmExtractPupilPayer.
            Case "ExtractPayer"
                Dim frmPayerExtract As New frmExtractPupilPayer
                frmPayerExtract.Show()

            ' ExtractGovernor is the only Extract key that calls Display instead of Show.
            Case "ExtractGovernor"
                Dim frmGovernorExtract As New frmExtractGovernor
                frmGovernorExtract.Display()


            Case "ExtractOpportunity"
                Dim frmOpportunityExtract As New frmExtractOpportunities
                frmOpportunityExtract.Show()

            Case "PrintOpportunities"
                Dim frm As New frmPrintOpportunities
                frm.Show()

            Case "PrintOpportunitiesAnalysis"
                Dim frmOpportunityAnalysis As New frmPrintOpportunitiesAnalysis
                frmOpportunityAnalysis.Show()


            Case "PrintGovComposition"
                Dim frm As New frmPrintGovComposition
                frm.Show()

            ' The key is matched exactly as written, "GovMettings", and opens frmPrintGovMeetings.
            ' Any other spelling reaches Case Else.
            Case "GovMettings"
                Dim frm As New frmPrintGovMeetings
                frm.Show()


            Case "PupilRemissionListing"
                Dim frm As New frmPrintPupilRemissionListing
                frm.Show()


            ' IncomeAnalysis and SalesAnalysis are plain reports opened with Show.
            Case "IncomeAnalysis"
                Dim frm As New frmPrintIncomeAnalysis
                frm.Show()

            Case "SalesAnalysis"
                Dim frm As New frmPrintSalesAnalysis
                frm.Show()

            ' Sponsor is a maintenance screen with the standard pass-through values.
            Case "Sponsor"
                Dim frmSponsor As New frmSponsor
                frmSponsor.Display(dspType, id, LookupViewDatasource)

            ' AllocHour opens frmAllocHours with the standard pass-through values.
            Case "AllocHour"
                Dim frm As New frmAllocHours
                frm.Display(dspType, id, LookupViewDatasource)

            Case "Area"
                Dim frmArea As New frmArea
                frmArea.Display(dspType, id, LookupViewDatasource)

            Case "Ward"
                ' Ward has no form of its own; it opens the Area maintenance screen with the same
                ' arguments.
                Dim frmWard As New frmArea
                frmWard.Display(dspType, id, LookupViewDatasource)

            ' Committee, CommitteeMemberType, JobRole, BusinessType and Course are maintenance
            ' screens with the standard pass-through values.
            Case "Committee"
                Dim frm As New frmCommittee
                frm.Display(dspType, id, LookupViewDatasource)

            Case "CommitteeMemberType"
                Dim frm As New frmCommitteeMemberType
                frm.Display(dspType, id, LookupViewDatasource)

            Case "JobRole"
                Dim frm As New frmJobRole
                frm.Display(dspType, id, LookupViewDatasource)

            Case "BusinessType"
                Dim frm As New frmBusinessType
                frm.Display(dspType, id, LookupViewDatasource)

            Case "Course"
                Dim frm As New frmCourse
                frm.Display(dspType, id, LookupViewDatasource)


            ' Asset, Creditor, Bank and Cash are maintenance screens, and each receives dspType,
            ' id and the lookup source.
            Case "Asset"
                Dim frm As New frmAsset
                frm.Display(dspType, id, LookupViewDatasource)

            Case "Creditor"
                Dim frm As New frmCreditor
                frm.Display(dspType, id, LookupViewDatasource)


            Case "Bank"
                Dim frm As New frmBank
                frm.Display(dspType, id, LookupViewDatasource)

            Case "Cash"
                Dim frm As New frmCash
                frm.Display(dspType, id, LookupViewDatasource)

            ' Governor and the keys GovType, GovPosition, GovFinishReason and GovDisclosureDocType
            ' are maintenance screens with the standard pass-through values.
            Case "Governor"
                Dim frmGovernor As New frmGovernor
                frmGovernor.Display(dspType, id, LookupViewDatasource)

            Case "GovType"
                Dim frmGovernorType As New frmGovType
                frmGovernorType.Display(dspType, id, LookupViewDatasource)

            Case "GovPosition"
                Dim frmGovPosition As New frmGovPosition
                frmGovPosition.Display(dspType, id, LookupViewDatasource)

            Case "GovFinishReason"
                Dim frmGovFinishReason As New frmGovFinishReason
                frmGovFinishReason.Display(dspType, id, LookupViewDatasource)

            Case "GovDisclosureDocType"
                Dim frmGovDisclosureDocType As New frmGovDisclosureDocType
                frmGovDisclosureDocType.Display(dspType, id, LookupViewDatasource)

            Case "OfstedGrade"
                Dim frmOfstedGrade As New frmOfstedGrade
                frmOfstedGrade.Display(dspType, id, LookupViewDatasource)

            ' The event set-up keys from EventCategory to EventCancelReason each open a
            ' maintenance form of matching name with the standard pass-through values. The event
            ' reports are the Print keys above.
            Case "EventCategory"
                Dim frmEventCategory As New frmEventCategory
                frmEventCategory.Display(dspType, id, LookupViewDatasource)

            Case "EventInterestSource"
                Dim frmEventInterestSource As New frmEventInterestSource
                frmEventInterestSource.Display(dspType, id, LookupViewDatasource)


            Case "EventLevel"
                Dim frmEventLevel As New frmEventLevel
                frmEventLevel.Display(dspType, id, LookupViewDatasource)

            Case "EventSection"
                Dim frmEventSect As New frmEventSection
                frmEventSect.Display(dspType, id, LookupViewDatasource)

            Case "EventType"
                Dim frmEvType As New frmEventType
                frmEvType.Display(dspType, id, LookupViewDatasource)

            Case "EventPeriod"
                Dim frm As New frmEventPeriod
                frm.Display(dspType, id, LookupViewDatasource)

            Case "Event"
                Dim frmEvent As New frmEvent
                frmEvent.Display(dspType, id, LookupViewDatasource)


            Case "EventCancelReason"
                Dim frmEventCancelReason As New frmEventCancelReason
                frmEventCancelReason.Display(dspType, id, LookupViewDatasource)

            ' ReportDiscipline opens with no CanShow test, so it is always displayed.
            Case "ReportDiscipline"
                Dim frm As New frmReportDiscipline
                frm.Display(dspType, id, LookupViewDatasource)


            Case "ReportCommentCategory"
                Dim frm As New frmReportCommentCategory
                frm.Display(dspType, id, LookupViewDatasource)


            Case "ReportComment"
                Dim frm As New frmReportComment
                ' When CanShow is False the comment screen is never displayed and no message is
                ' given here.
                If frm.CanShow Then
                    frm.Display(dspType, id, LookupViewDatasource)
                End If

            Case "ReportLevel"
                Dim frm As New frmReportLevel
                frm.Display(dspType, id, LookupViewDatasource)


            Case "ReportTechnique"
                Dim frm As New frmReportTechnique
                ' Gated by CanShow in the same way as ReportComment; the other report setup
                ' screens have no such check.
                If frm.CanShow Then
                    frm.Display(dspType, id, LookupViewDatasource)
                End If


            Case "ReportTechniqueCategory"
                Dim frm As New frmReportTechniqueCategory
                frm.Display(dspType, id, LookupViewDatasource)

            ' Employee, Expense, ProductGroup, Products, BillingType, InvoiceSet, Loan, NTC, NTD
            ' and Share are maintenance screens. The key Products opens frmProduct and Loan opens
            ' frmloan.
            Case "Employee"
                Dim frm As New frmEmployee
                frm.Display(dspType, id, LookupViewDatasource)

            Case "Expense"
                Dim frm As New frmExpense
                frm.Display(dspType, id, LookupViewDatasource)

            Case "ProductGroup"
                Dim frmProductGroup As New frmProductGroup
                frmProductGroup.Display(dspType, id, LookupViewDatasource)

            Case "Products"
                Dim frm As New frmProduct
                frm.Display(dspType, id, LookupViewDatasource)

            Case "BillingType"
                Dim frmBillingType As New frmBillingType
                frmBillingType.Display(dspType, id, LookupViewDatasource)

            Case "InvoiceSet"
                Dim frmInvoiceSet As New frmInvoiceSet
                frmInvoiceSet.Display(dspType, id, LookupViewDatasource)

            Case "Loan"
                Dim frm As New frmloan
                frm.Display(dspType, id, LookupViewDatasource)

            Case "NTC"
                Dim frm As New frmNTC
                frm.Display(dspType, id, LookupViewDatasource)


            Case "NTD"
                Dim frm As New frmNTD
                frm.Display(dspType, id, LookupViewDatasource)

            Case "Share"
                Dim frm As New frmShare
                frm.Display(dspType, id, LookupViewDatasource)


            Case "RegisterKey"
                Dim frmRegisterKey As New frmRegisterKey
                frmRegisterKey.Display(dspType, id, LookupViewDatasource)


            ' SchoolType opens frmSchoolType with the standard pass-through values.
            Case "SchoolType"
                Dim frmSF As New frmSchoolType
                frmSF.Display(dspType, id, LookupViewDatasource)

            ' ProvisionType passes the full Display arguments. ProvisionTypeSingle below opens the
            ' same class another way.
            Case "ProvisionType"
                Dim frmE As New frmProvisionType
                frmE.Display(dspType, id, LookupViewDatasource)

            Case "ProvisionTypeSingle"
                ' This opens the same form class as ProvisionType but through
                ' DisplayNonComplexVersion. dspType, id and the lookup source are not passed on.
                Dim frmProvisionType As New frmProvisionType
                frmProvisionType.DisplayNonComplexVersion()


            ' EthnicGroup, ExamBoard, Faculty and Funding are maintenance screens with the
            ' standard pass-through values.
            Case "EthnicGroup"
                Dim frm As New frmEthnicGroup
                frm.Display(dspType, id, LookupViewDatasource)

            Case "ExamBoard"
                Dim frmEB As New frmExamBoard
                frmEB.Display(dspType, id, LookupViewDatasource)

            Case "Faculty"
                Dim frm As New frmFaculty
                frm.Display(dspType, id, LookupViewDatasource)

            Case "Funding"
                Dim frm As New frmFunding
                frm.Display(dspType, id, LookupViewDatasource)

            Case "PupilExamListing"
                Dim frm As New frmPrintPupilExamListing
                frm.Show()


            ' PupilTuitionCredit opens frmNewPupilTuitionCredit with Show rather than a Display
            ' call.
            Case "PupilTuitionCredit"
                Dim frm As New frmNewPupilTuitionCredit
                frm.Show()

            Case "Teacher"
                Dim frm As New frmTeacher
                frm.Display(dspType, id, LookupViewDatasource)

            Case "ParameterEducation"
                Dim frmParam As New frmParameterEducation
                frmParam.ShowDialog()

            Case "Centre"
                Dim frmC As New frmCentre
                frmC.Display(dspType, id, LookupViewDatasource)

            Case "CRMContact"
                Dim frmCRMContact As New frmCRMContact
                frmCRMContact.Display(dspType, id, LookupViewDatasource)

            Case "CRMAccount"
                Dim frm As New frmCRMAccount
                frm.Display(dspType, id, LookupViewDatasource)

            Case "Pupil"
                Dim frm As New frmPupil
                frm.Display(dspType, id, LookupViewDatasource)

            Case "Parent"
                Dim frm As New frmParent
                frm.Display(dspType, id, LookupViewDatasource)

            ' Department and Borough are one label list, so both keys open frmDepartment.
            Case "Department", "Borough"
                Dim frm As New frmDepartment
                frm.Display(dspType, id, LookupViewDatasource)


            Case "Subject"
                Dim frm As New frmSubject
                frm.Display(dspType, id, LookupViewDatasource)


            Case "School"
                Dim st As New Stopwatch
                st.Start()

                Dim frm As New frmSchool
                frm.Display(dspType, id, LookupViewDatasource)
            ' The four Extract keys here open frmExtractPupil, frmExtractSchools,
            ' frmExtractTeacher and frmExtractCentres. The plural form names are not reflected in
            ' the keys.
            Case "ExtractPupil"
                Dim frm As New frmExtractPupil
                frm.Show()

            Case "ExtractSchool"
                Dim frm As New frmExtractSchools
                frm.Show()

            Case "ExtractTeacher"
                Dim frm As New frmExtractTeacher
                frm.Show()

            Case "ExtractCentre"
                Dim frm As New frmExtractCentres
                frm.Show()

            Case "MergePupils"
                ' MergePupils opens the same form class as MergeDuplicateContacts. That case calls
                ' Display, while this one calls Show.
                Dim frm As New frmMergeContacts
                frm.Show()

            Case "BulkPupilSchoolTransfer"
                Dim frm As New frmBulkPupilSchoolTransfer
                frm.Show()

            ' TransferActivity opens modally with ShowDialog, unlike the Show calls around it, so
            ' DisplayForms waits here until the window is closed.
            Case "TransferActivity"
                Dim frm As New frmTransferActivity
                frm.ShowDialog()

            Case "PrintPupilListingByConsentDate"
                Dim frm As New frmPrintPupilListingByConsentDate
                frm.Show()

            ' TeacherTravel opens frmTeacherTravel modelessly with no arguments.
            Case "TeacherTravel"
                Dim frm As New frmTeacherTravel
                frm.Show()
            ' PrintSchoolBilling and PrintSchoolBillingAdvice each open their own report form.
            Case "PrintSchoolBilling"
                Dim frm As New frmPrintSchoolBilling
                frm.Show()

            Case "PrintSchoolBillingAdvice"
                Dim frm As New frmPrintSchoolBillingAdvice
                frm.Show()

            Case "ImportPayerBilling"
                ' Only one debtor payment import window is kept open. If one is already open it
                ' gets focus; otherwise a new one is created. SingleOrDefault throws
                ' InvalidOperationException if more than one open frmDebtorPaymentInterface
                ' matches. This branch creates one only when none is found.
                Dim frmTarget As frmDebtorPaymentInterface = DirectCast(Tortenix.CoreV4.Common.OpenForms.SingleOrDefault(Function(O As System.Windows.Forms.Form) TypeOf O Is frmDebtorPaymentInterface), frmDebtorPaymentInterface)
                ' DirectCast of Nothing yields Nothing, so an empty search ends up here and opens
                ' a fresh window.
                If frmTarget Is Nothing Then
                    frmTarget = New frmDebtorPaymentInterface
                    frmTarget.Show()
                Else
                    ' The existing window is given focus as it stands, and its contents are not
                    ' reset.
                    frmTarget.Focus()
                End If

            ' ImportDebtorNos opens a new frmImportDebtorNos each time, with no open-window check.
            Case "ImportDebtorNos"
                Dim frmImport As New frmImportDebtorNos
                frmImport.Show()


            ' The three anonymise keys are matched exactly as spelled. PrintAnonimise opens
            ' frmPrintContactAnonynise.
            Case "AnonimiseCreate"
                Dim frm As New frmAnonimiseCreate
                frm.Show()

            Case "Anonimise"
                Dim frm As New frmAnonimise
                frm.Show()

            Case "PrintAnonimise"
                Dim frm As New frmPrintContactAnonynise
                frm.Show()


            Case "ProgressPupils"
                Dim frm As New frmProgressPupils
                frm.Show()

            Case "PrintTeacherAbsence"
                Dim frm As New frmPrintTeacherAbsence
                frm.Show()

            Case "PrintDirectDebitDebtors"
                Dim frm As New frmPrintDirectDebitDebtors
                frm.Show()

            ' PrepareClaim opens frmPreparePayClaims, and ProcessPayClaims follows with its own
            ' window.
            Case "PrepareClaim"
                Dim frm As New frmPreparePayClaims
                frm.Show()

            Case "ProcessPayClaims"
                Dim frm As New frmProcessPayClaims
                frm.Show()

            Case "PrintDuplicateAddresses"
                Dim frm As New frmPrintDuplicateAddresses
                frm.Show()

            Case "PrintContactMerge"
                Dim frm As New frmPrintContactMerge
                frm.Show()

            Case "PrintProjectedTeacherSalary"
                Dim frm As New frmPrintProjectedTeacherSalary
                frm.Show()

            Case "ResourceBatch"
                Dim frm As New frmResourceBatch
                frm.Show()

            Case "PrintPayerRemissions"
                Dim frm As New frmPrintPayerRemissions
                frm.Show()

            Case "CoachPupilListing"
                Dim frm As New frmPrintCoachPupilListing
                frm.Show()

            ' GroupCoachPupilListing has its own form, while the two coach register keys below
            ' share one.
            Case "GroupCoachPupilListing"
                Dim frm As New frmPrintGroupCoachPupilListing
                frm.Show()

            ' Both coach register commands open the same report form and pass it nothing to tell
            ' them apart.
            Case "CoachRegister", "GroupCoachRegister"
                Dim frm As New frmPrintCoachRegister
                frm.Show()

            Case "PrintPupilTimetable"
                Dim frm As New frmPrintPupilTimeTable
                frm.Show()

            Case "ImportData"
                Dim frm As New frmImportData
                frm.Show()

            ' OnlineTuitionApplication opens a print form, frmPrintOnlineTuitionApplication, not
            ' an entry screen.
            Case "OnlineTuitionApplication"
                Dim frm As New frmPrintOnlineTuitionApplication
                frm.Show()

            Case "PrintPupilAttendance"
                Dim frm As New frmPrintPupilAttendance
                frm.Show()

            Case "ResourceSync"
                Dim frm As New frmResourceSync
                frm.Show()

            Case "NewResourceHireLoan"
                ' The Using block disposes frm as soon as Display returns. Everything the form
                ' must do has to be finished inside Display. A form shown modelessly from here
                ' would be disposed while still open.
                Using frm As New frmResourceHireLoan
                    ' Same arguments as the PupilHire case, a pupil hire, but inside the Using
                    ' block above.
                    frm.Display("P", True)
                End Using

            Case "ResourceBarCodeLabels"
                Dim frm As New frmPrintResourceBarCodeLabels
                frm.Show()

            Case "ResourceHiresWithoutInstruments"
                Dim frm As New frmPrintResourceHiresWithoutInstruments
                frm.Show()

            Case "Resource"
                Dim frmR As New frmResource
                frmR.Display(dspType, id, LookupViewDatasource)

            Case "ResourceLocation"
                Dim frm As New frmResourceLocation
                frm.Display(dspType, id, LookupViewDatasource)


            Case "ResourceType"
                Dim frm As New frmResourceType
                frm.Display(dspType, id, LookupViewDatasource)

            Case "ResourceCategory"
                Dim frm As New frmResourceCategory
                frm.Display(dspType, id, LookupViewDatasource)


            Case "ResourceGroup"
                Dim frm As New frmResourceGroup
                frm.Display(dspType, id, LookupViewDatasource)

            Case "Repairer"
                Dim frmrep As New frmRepairer
                frmrep.Display(dspType, id, LookupViewDatasource)

            Case "VATCode"
                Dim frmVat As New frmVATCode
                frmVat.Display(dspType, id, LookupViewDatasource)

            ' RelationshipType opens frmParentRelationshipType.
            Case "RelationshipType"
                Dim frm As New frmParentRelationshipType
                frm.Display(dspType, id, LookupViewDatasource)

            ' EnterTimesheets is an entry screen that still takes the standard pass-through
            ' values.
            Case "EnterTimesheets"
                Dim frm As New frmEnterTimesheets
                frm.Display(dspType, id, LookupViewDatasource)

            ' Declaring frm and assigning New frmZendevio on the next line behaves the same as Dim
            ' frm As New frmZendevio.
            Case "Zendevio"
                Dim frm As frmZendevio
                frm = New frmZendevio
                frm.Show()

            ' Prospectus opens frmLiveProspectus with the standard pass-through values.
            Case "Prospectus"
                Dim frm As frmLiveProspectus
                frm = New frmLiveProspectus()
                frm.Display(dspType, id, LookupViewDatasource)

            Case "PrepareClaims"
                ' "PrepareClaims" opens the same window as "PrepareClaim".
                Dim frm As New frmPreparePayClaims
                frm.Show()

            Case "PupilReports"
                Dim frm As frmPrintPupilReports
                frm = New frmPrintPupilReports
                frm.Show()

            ' PupilReportReview calls Display with no arguments. PrintPupilReportReview prints
            ' through a separate form.
            Case "PupilReportReview"
                Dim frm As frmPupilReportReview
                frm = New frmPupilReportReview
                frm.Display()

            Case "PrintPupilReportReview"
                Dim frm As New frmPrintPupilReportReview
                frm.Show()

            ' "UserGroup" and "UserGroups" both reach frmUserGroup with the same arguments, so
            ' either key works.
            Case "UserGroup"
                Dim frm As frmUserGroup
                frm = New frmUserGroup
                frm.Display(dspType, id, LookupViewDatasource)

            ' "User" and "Users" both reach frmUser with the same arguments.
            Case "User"
                Dim frm As frmUser
                frm = New frmUser
                frm.Display(dspType, id, LookupViewDatasource)

            ' ExternalPupilImport and SyncExternalPupil open different forms.
            Case "ExternalPupilImport"
                Dim frm As frmExternalPupilImport
                frm = New frmExternalPupilImport
                frm.Show()

            Case "Opportunity"
                Dim frm As New frmOpportunity
                frm.Display(dspType, id, LookupViewDatasource)

            Case "PrintEventsAnalysis"

                Dim frm As New frmPrintEventsAnalysis
                frm.Show()


            Case "PupilMedicalNotes"
                Dim frm As New frmPrintPupilMedicalNotes
                frm.Show()


            Case "PrintContactZendevioLogins"
                Dim frm As New frmPrintContactZendevioLogins
                frm.Show()

            ' A FunctionKey of Nothing is compared like an empty string, matches no label and ends
            ' here, so the message reads "No Case for ''". The WPF MessageBox call is modal, so
            ' DisplayForms returns only after the message is dismissed.
            Case Else
                ' This uses the WPF MessageBox from System.Windows, not the Windows Forms one. The
                ' title names this method so the missing mapping can be traced. For example,
                ' FunctionKey "Foo" shows the text "No Case for 'Foo'".
                System.Windows.MessageBox.Show(String.Format("No Case for '{0}'", FunctionKey), "Tortenix.Dashboard/Education/PluginDefinition.DisplayForms")

        End Select
    End Sub
End Class
