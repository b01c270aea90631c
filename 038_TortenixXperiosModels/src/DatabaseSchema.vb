''' <summary>
''' Holds no state of its own. Every call to GetRelationships builds the whole list again, so
''' results from separate calls never share a list.
''' </summary>
Public Class DatabaseSchema
    ''' <summary>
    ''' Takes no arguments and returns a List(Of DataSchemaRelationshipModel) filled by the With
    ''' block below, with one entry per .Add in source order. Nothing is filtered, sorted or
    ''' de-duplicated, and key names are not checked for uniqueness, so the list holds exactly what
    ''' is written here. Each entry passes five strings by position: a key name, a child table and
    ''' column, then a parent table and column. The returned list is never Nothing. Adding a link
    ''' means adding one .Add line, and no other place in this method has to change with it.
    ''' </summary>
    Public Function GetRelationships() As List(Of DataSchemaRelationshipModel)
        ' A new list is created on every call, so a caller can add, remove or reorder entries
        ' without changing what the next caller receives. The cost is that all 471 entries are
        ' rebuilt each time.
        Dim relationships As List(Of DataSchemaRelationshipModel) = New List(Of DataSchemaRelationshipModel)
        ' Each .Add inside this block goes to the same list. The entries stay in the order
        ' written, and that order is not strictly alphabetical. For example, tblPaymentSchedule
        ' appears after tblCampaignStage. A lookup should therefore search the whole list rather
        ' than rely on sorted order.
        With relationships
            ' This key name has no "tbl" after "FK_", but the child table argument is
            ' tblParameterPortal. Throughout the list, take the tables from the arguments, not by
            ' parsing the key name.
            .Add(New DataSchemaRelationshipModel("FK_ParameterPortal_tblTortenixForm", "tblParameterPortal", "DetailedMedicalForm", "tblTortenixForm", "TortenixForm"))
            ' tblAcademicYear.AcademicYear is the parent in several entries: this one and those on
            ' tblActivityPlanYear, tblActivityRateCharge, tblDLInvoice and tblTeacherContractYear.
            ' These entries are spread across the alphabet, so collecting every child of
            ' tblAcademicYear means scanning the whole list.
            .Add(New DataSchemaRelationshipModel("FK_tblAcademicYearTerm_tblAcademicYear", "tblAcademicYearTerm", "AcademicYear", "tblAcademicYear", "AcademicYear"))
            ' tblActivity.ActivityGroup leads to tblActivityGroup.ActivityGroup, and the next
            ' entry links that column to itself. A walk up from an activity reaches
            ' tblActivityGroup in one step, and the next step lands on the same table and column.
            .Add(New DataSchemaRelationshipModel("FK_tblActivity_tblActivityGroup", "tblActivity", "ActivityGroup", "tblActivityGroup", "ActivityGroup"))
            ' The child column DefaultSubject carries a prefix that the parent column Subject
            ' lacks. Stripping or matching the child column name will not find this parent. Only
            ' the fifth argument names the target column.
            .Add(New DataSchemaRelationshipModel("FK_tblActivity_tblSubject", "tblActivity", "DefaultSubject", "tblSubject", "Subject"))
            ' The child and parent are the same table and the same column. Code that follows links
            ' from child to parent will come back to its starting point here, so it must stop when
            ' it meets a table or row it has already visited.
            .Add(New DataSchemaRelationshipModel("FK_tblActivityGroup_tblActivityGroup", "tblActivityGroup", "ActivityGroup", "tblActivityGroup", "ActivityGroup"))
            ' This entry is the middle link of a chain. tblActivityPlanYear.ActivityPlan leads to
            ' tblActivityPlan, this entry leads on to tblActivity, and tblActivity.ActivityGroup
            ' leads to tblActivityGroup. Following the chain takes three steps from a plan year to
            ' a group.
            .Add(New DataSchemaRelationshipModel("FK_tblActivityPlan_tblActivity", "tblActivityPlan", "Activity", "tblActivity", "Activity"))
            ' The child column VenueID refers to tblContact.ContactID. Column names often differ
            ' between the two ends of a link, so a parent column cannot be worked out from the
            ' child column's name.
            .Add(New DataSchemaRelationshipModel("FK_tblActivityPlan_tblContact", "tblActivityPlan", "VenueID", "tblContact", "ContactID"))
            ' tblDebtor.Debtor is a common target. Every entry that points at it uses a child
            ' column also named Debtor, so for this parent a match on the child column name
            ' happens to work.
            .Add(New DataSchemaRelationshipModel("FK_tblActivityPlan_tblDebtor", "tblActivityPlan", "Debtor", "tblDebtor", "Debtor"))
            ' Six entries name tblActivityPlan as the child. Their parents are tblActivity,
            ' tblContact, tblDebtor, tblGroup, tblPupil and tblServiceType. A routine that lists
            ' the parents of a table has to collect all six, because they are not adjacent to any
            ' other plan entries.
            .Add(New DataSchemaRelationshipModel("FK_tblActivityPlan_tblGroup", "tblActivityPlan", "GroupID", "tblGroup", "GroupID"))
            ' PupilID leads to tblPupil.PupilID, and tblPupil.PupilID leads to
            ' tblContact.ContactID. tblActivityPlan therefore reaches tblContact by two paths: one
            ' direct step through VenueID, and two steps through PupilID.
            .Add(New DataSchemaRelationshipModel("FK_tblActivityPlan_tblPupil", "tblActivityPlan", "PupilID", "tblPupil", "PupilID"))
            ' tblServiceType has parents of its own: tblDepartment, tblServiceTypeCategory,
            ' tblUser twice, and tblEmailTemplate many times. A walk that continues past a service
            ' type fans out widely after this one step.
            .Add(New DataSchemaRelationshipModel("FK_tblActivityPlan_tblServiceType", "tblActivityPlan", "ServiceType", "tblServiceType", "ServiceType"))
            ' tblActivityPlanYear has three parents: tblAcademicYear, tblActivityPlan and
            ' tblActivityRate. It is also the parent of tblDiary.ActivityPlanYear, so a plan-year
            ' row sits between a plan and the diary rows that point at it.
            .Add(New DataSchemaRelationshipModel("FK_tblActivityPlanYear_tblAcademicYear", "tblActivityPlanYear", "AcademicYear", "tblAcademicYear", "AcademicYear"))
            .Add(New DataSchemaRelationshipModel("FK_tblActivityPlanYear_tblActivityPlan", "tblActivityPlanYear", "ActivityPlan", "tblActivityPlan", "ActivityPlan"))
            ' tblActivityRate.ActivityRate is the parent here. It is also the parent on
            ' tblActivityRateCharge, tblDLInvoiceLine, tblGroup, tblHire, tblResourceGroup and
            ' tblTuitionApplicant. In every one of those entries the column is named ActivityRate
            ' on both ends.
            .Add(New DataSchemaRelationshipModel("FK_tblActivityPlanYear_tblActivityRate", "tblActivityPlanYear", "ActivityRate", "tblActivityRate", "ActivityRate"))
            ' tblActivityRateCharge has exactly two parents. This entry supplies the academic year
            ' and the next one supplies the rate. Both keep the child column name equal to the
            ' parent column name.
            .Add(New DataSchemaRelationshipModel("FK_tblActivityRateCharge_tblAcademicYear", "tblActivityRateCharge", "AcademicYear", "tblAcademicYear", "AcademicYear"))
            .Add(New DataSchemaRelationshipModel("FK_tblActivityRateCharge_tblActivityRate", "tblActivityRateCharge", "ActivityRate", "tblActivityRate", "ActivityRate"))
            ' tblPaymentSchedule.PaymentSchedule is the parent here and on tblEventPayment,
            ' tblStudyPayment and tblPaymentScheduleLine. tblPaymentSchedule in turn points at
            ' tblDebtor and tblDLInvoice, so a schedule row connects its children to both a debtor
            ' and an invoice.
            .Add(New DataSchemaRelationshipModel("FK_tblApplication_tblPaymentSchedule", "tblApplication", "PaymentSchedule", "tblPaymentSchedule", "PaymentSchedule"))
            ' tblApplication reaches tblDLInvoice by three routes. The first is InvoiceTransID
            ' directly. The second is this CardTransaction column followed by
            ' tblCardTransaction.InvoiceTransID. The third is PaymentSchedule followed by
            ' tblPaymentSchedule.InvoiceTransID. The list does not say the three must agree.
            .Add(New DataSchemaRelationshipModel("FK_tblApplication_tblCardTransaction", "tblApplication", "CardTransaction", "tblCardTransaction", "CardTransaction"))
            ' InvoiceTransID refers to tblDLInvoice.TransID. Many child tables use this pair,
            ' including applications, applicants, delegates, payments, receipts and refunds. A
            ' search for "everything pointing at an invoice" must match on the parent table and
            ' column, not on the child column's name.
            .Add(New DataSchemaRelationshipModel("FK_tblApplication_tblDLInvoice", "tblApplication", "InvoiceTransID", "tblDLInvoice", "TransID"))
            ' InterestSource leads to tblInterestSource.InterestSource from five child tables:
            ' tblApplication, tblAuditionApplicant, tblEventDelegate, tblExamSessionApplicant and
            ' tblTuitionApplicant. The column name is the same on both ends in each case.
            .Add(New DataSchemaRelationshipModel("FK_tblApplication_tblInterestSource", "tblApplication", "InterestSource", "tblInterestSource", "InterestSource"))
            ' tblApplicationAuditionItem hangs off tblApplicationLine through ApplicationLine, and
            ' tblApplicationLine hangs off tblApplication through ApplicationID. An item therefore
            ' reaches its application in two steps.
            .Add(New DataSchemaRelationshipModel("FK_tblApplicationAuditionItem_tblApplicationLine", "tblApplicationAuditionItem", "ApplicationLine", "tblApplicationLine", "ApplicationLine"))
            ' The item points at tblExamBoard directly here. It also points at tblExamBoardGrade
            ' through ExamBoardGrade, and that table's ExamBoard column leads to tblExamBoard as
            ' well. An item can therefore reach tblExamBoard by paths of one step and of two
            ' steps.
            .Add(New DataSchemaRelationshipModel("FK_tblApplicationAuditionItem_tblExamBoard", "tblApplicationAuditionItem", "ExamBoard", "tblExamBoard", "ExamBoard"))
            .Add(New DataSchemaRelationshipModel("FK_tblApplicationAuditionItem_tblExamBoardGrade", "tblApplicationAuditionItem", "ExamBoardGrade", "tblExamBoardGrade", "ExamBoardGrade"))
            ' On this table the two grade keys carry no suffix and the suffix 2. The matching pair
            ' on tblAuditionApplicantItem uses no suffix and 1. A rule that expects a fixed suffix
            ' for ExamBoardGradeCurrentEstimate would work for one table and fail for the other.
            .Add(New DataSchemaRelationshipModel("FK_tblApplicationAuditionItem_tblExamBoardGrade2", "tblApplicationAuditionItem", "ExamBoardGradeCurrentEstimate", "tblExamBoardGrade", "ExamBoardGrade"))
            ' Genre leads to tblGenre.Genre. tblAuditionApplicantItem, tblAuditionGenre and
            ' tblGroup point at the same parent column through a column with the same name.
            .Add(New DataSchemaRelationshipModel("FK_tblApplicationAuditionItem_tblGenre", "tblApplicationAuditionItem", "Genre", "tblGenre", "Genre"))
            ' tblLearningDuration is reached only from this table and from
            ' tblAuditionApplicantItem. Both links use a child column also named LearningDuration.
            .Add(New DataSchemaRelationshipModel("FK_tblApplicationAuditionItem_tblLearningDuration", "tblApplicationAuditionItem", "LearningDuration", "tblLearningDuration", "LearningDuration"))
            ' Most links into tblSubject use a child column named Subject. tblActivity uses
            ' DefaultSubject instead, so a search by child column name alone misses that one
            ' entry.
            .Add(New DataSchemaRelationshipModel("FK_tblApplicationAuditionItem_tblSubject", "tblApplicationAuditionItem", "Subject", "tblSubject", "Subject"))
            ' ApplicationID keeps the same name on both ends. tblApplicationContactConsent and
            ' tblApplicationLine are the only children of tblApplication.ApplicationID in this
            ' list.
            .Add(New DataSchemaRelationshipModel("FK_tblApplicationContactConsent_tblApplication", "tblApplicationContactConsent", "ApplicationID", "tblApplication", "ApplicationID"))
            ' tblConsentQuestion.ConsentQuestion is the parent here and on tblContactConsent. The
            ' tblContactConsent key name does not mention tblConsentQuestion, so a search by key
            ' name finds only this entry.
            .Add(New DataSchemaRelationshipModel("FK_tblApplicationContactConsent_tblConsentQuestion", "tblApplicationContactConsent", "ConsentQuestion", "tblConsentQuestion", "ConsentQuestion"))
            ' tblApplicationEvidence, tblApplicationAuditionItem and tblApplicationLineEventExtra
            ' all hang off tblApplicationLine.ApplicationLine. That makes tblApplicationLine the
            ' parent of three child tables in this list.
            .Add(New DataSchemaRelationshipModel("FK_tblApplicationEvidence_tblApplicationLine", "tblApplicationEvidence", "ApplicationLine", "tblApplicationLine", "ApplicationLine"))
            ' Sixteen entries name tblApplicationLine as the child. They cover the application,
            ' two bursaries, three contacts, an invoice line, an exam centre, a grade, three
            ' forms, a pupil, a service type, a subject and a VAT code.
            .Add(New DataSchemaRelationshipModel("FK_tblApplicationLine_tblApplication", "tblApplicationLine", "ApplicationID", "tblApplication", "ApplicationID"))
            ' tblApplicationLine links to tblBursary twice, through Bursary1 and Bursary2. The key
            ' without a suffix carries Bursary1, and the key ending "1" carries Bursary2. A lookup
            ' keyed only on the child and parent tables finds two entries here, so it must include
            ' the child column.
            .Add(New DataSchemaRelationshipModel("FK_tblApplicationLine_tblBursary", "tblApplicationLine", "Bursary1", "tblBursary", "Bursary"))
            .Add(New DataSchemaRelationshipModel("FK_tblApplicationLine_tblBursary1", "tblApplicationLine", "Bursary2", "tblBursary", "Bursary"))
            ' Three columns on tblApplicationLine refer to tblContact.ContactID: Contact1ID,
            ' Contact2ID and VenueContactID. Each one is a separate entry with its own key name.
            .Add(New DataSchemaRelationshipModel("FK_tblApplicationLine_tblContact", "tblApplicationLine", "Contact1ID", "tblContact", "ContactID"))
            .Add(New DataSchemaRelationshipModel("FK_tblApplicationLine_tblContact1", "tblApplicationLine", "Contact2ID", "tblContact", "ContactID"))
            .Add(New DataSchemaRelationshipModel("FK_tblApplicationLine_tblContact2", "tblApplicationLine", "VenueContactID", "tblContact", "ContactID"))
            ' This link targets a line rather than an invoice header. InvoiceLineTransID refers to
            ' tblDLInvoiceLine.TransLineID, not to TransID.
            .Add(New DataSchemaRelationshipModel("FK_tblApplicationLine_tblDLInvoiceLine", "tblApplicationLine", "InvoiceLineTransID", "tblDLInvoiceLine", "TransLineID"))
            ' ExamCentre leads to tblExamBoardCentre.ExamBoardCentre, and that table's own
            ' ExamBoard column leads to tblExamBoard. The child column name does not match the
            ' parent column, so matching must use the fourth and fifth arguments.
            ' tblExamSessionApplicant uses the same ExamCentre pairing.
            .Add(New DataSchemaRelationshipModel("FK_tblApplicationLine_tblExamBoardCentre", "tblApplicationLine", "ExamCentre", "tblExamBoardCentre", "ExamBoardCentre"))
            ' A line reaches tblExamBoard in two ways. One is through ExamBoardGrade to
            ' tblExamBoardGrade and then its ExamBoard column. The other is through ExamCentre to
            ' tblExamBoardCentre and then its ExamBoard column. Both take two steps.
            .Add(New DataSchemaRelationshipModel("FK_tblApplicationLine_tblExamBoardGrade", "tblApplicationLine", "ExamBoardGrade", "tblExamBoardGrade", "ExamBoardGrade"))
            ' Three form columns on tblApplicationLine all point at tblTortenixForm.TortenixForm.
            ' Only the child column says which form each one is.
            .Add(New DataSchemaRelationshipModel("FK_tblApplicationLine_tblTortenixForm", "tblApplicationLine", "AdditionalInformationForm", "tblTortenixForm", "TortenixForm"))
            .Add(New DataSchemaRelationshipModel("FK_tblApplicationLine_tblTortenixForm1", "tblApplicationLine", "HireInformationForm", "tblTortenixForm", "TortenixForm"))
            .Add(New DataSchemaRelationshipModel("FK_tblApplicationLine_tblTortenixForm2", "tblApplicationLine", "MedicalInformationForm", "tblTortenixForm", "TortenixForm"))
            ' PupilID leads to tblPupil, which leads to tblContact. A line therefore reaches
            ' contacts through PupilID as well as through the three direct contact columns above.
            .Add(New DataSchemaRelationshipModel("FK_tblApplicationLine_tblPupil", "tblApplicationLine", "PupilID", "tblPupil", "PupilID"))
            .Add(New DataSchemaRelationshipModel("FK_tblApplicationLine_tblServiceType", "tblApplicationLine", "ServiceType", "tblServiceType", "ServiceType"))
            .Add(New DataSchemaRelationshipModel("FK_tblApplicationLine_tblSubject", "tblApplicationLine", "Subject", "tblSubject", "Subject"))
            ' VATCode leads to tblVATCode.VATCode. Many tables carry the same pair, and every
            ' VATCode entry in this list uses the same column name on both ends.
            .Add(New DataSchemaRelationshipModel("FK_tblApplicationLine_tblVATCode", "tblApplicationLine", "VATCode", "tblVATCode", "VATCode"))
            ' tblApplicationLineEventExtra has exactly two parents: the application line here and
            ' the event extra in the next entry.
            .Add(New DataSchemaRelationshipModel("FK_tblApplicationLineEventExtra_tblApplicationLine", "tblApplicationLineEventExtra", "ApplicationLine", "tblApplicationLine", "ApplicationLine"))
            ' tblEventExtra.EventExtra is the parent here and on tblEventDelegateExtra.
            ' tblEventExtra itself points at tblEvent through EventID, so an extra on either
            ' booking table reaches an event in two steps.
            .Add(New DataSchemaRelationshipModel("FK_tblApplicationLineEventExtra_tblEventExtra", "tblApplicationLineEventExtra", "EventExtra", "tblEventExtra", "EventExtra"))
            ' tblAudition, tblDiscountCode, tblEvent, tblExamSession and tblGroup all point at
            ' both tblActivityLevel and tblActivitySection. Each of them uses columns named
            ' ActivityLevel and ActivitySection.
            .Add(New DataSchemaRelationshipModel("FK_tblAudition_tblActivityLevel", "tblAudition", "ActivityLevel", "tblActivityLevel", "ActivityLevel"))
            .Add(New DataSchemaRelationshipModel("FK_tblAudition_tblActivitySection", "tblAudition", "ActivitySection", "tblActivitySection", "ActivitySection"))
            ' LedgerCode leads to tblLedgerCode.LedgerCode. Every LedgerCode entry in this list
            ' uses the same column name on both ends.
            .Add(New DataSchemaRelationshipModel("FK_tblAudition_tblLedgerCode", "tblAudition", "LedgerCode", "tblLedgerCode", "LedgerCode"))
            ' tblAudition has two form links. AdditionalInformationForm sits under the unsuffixed
            ' key and AuditionResultForm under the key ending 1. Which form a column holds is
            ' known only from the third argument.
            .Add(New DataSchemaRelationshipModel("FK_tblAudition_tblTortenixForm", "tblAudition", "AdditionalInformationForm", "tblTortenixForm", "TortenixForm"))
            .Add(New DataSchemaRelationshipModel("FK_tblAudition_tblTortenixForm1", "tblAudition", "AuditionResultForm", "tblTortenixForm", "TortenixForm"))
            .Add(New DataSchemaRelationshipModel("FK_tblAudition_tblServiceType", "tblAudition", "ServiceType", "tblServiceType", "ServiceType"))
            .Add(New DataSchemaRelationshipModel("FK_tblAudition_tblVATCode", "tblAudition", "VATCode", "tblVATCode", "VATCode"))
            ' tblAuditionApplicant.Audition leads to tblAudition, which has its own links to
            ' level, section, ledger code, forms, service type and VAT code. An applicant reaches
            ' its audition in one step and each of those settings in one step more.
            .Add(New DataSchemaRelationshipModel("FK_tblAuditionApplicant_tblAudition", "tblAuditionApplicant", "Audition", "tblAudition", "Audition"))
            ' The two bursary columns follow a fixed pattern: Bursary1 under the plain key and
            ' Bursary2 under the key ending 1. The same pattern appears on tblApplicationLine,
            ' tblDLInvoiceLine, tblEventDelegate, tblExamSessionApplicant, tblGroupMember,
            ' tblHire, tblStudyMember and tblTuitionApplicant.
            .Add(New DataSchemaRelationshipModel("FK_tblAuditionApplicant_tblBursary", "tblAuditionApplicant", "Bursary1", "tblBursary", "Bursary"))
            .Add(New DataSchemaRelationshipModel("FK_tblAuditionApplicant_tblBursary1", "tblAuditionApplicant", "Bursary2", "tblBursary", "Bursary"))
            ' Booker here leads straight to tblContact.ContactID, as it also does on
            ' tblEventDelegate and tblExamSessionApplicant. On tblGroupMember, tblHire and
            ' tblTuitionApplicant, a column also named Booker leads to tblBooker.Booker and only
            ' then to tblContact. The same child column name therefore means one step on some
            ' tables and two steps on others.
            .Add(New DataSchemaRelationshipModel("FK_tblAuditionApplicant_tblContact", "tblAuditionApplicant", "Booker", "tblContact", "ContactID"))
            .Add(New DataSchemaRelationshipModel("FK_tblAuditionApplicant_tblDebtor", "tblAuditionApplicant", "Debtor", "tblDebtor", "Debtor"))
            ' DiscountCodeID leads to tblDiscountCode.DiscountCodeID, and tblDiscountCode has its
            ' own Audition column leading to tblAudition. An applicant therefore reaches
            ' tblAudition directly through Audition, and also through DiscountCodeID followed by
            ' Audition.
            .Add(New DataSchemaRelationshipModel("FK_tblAuditionApplicant_tblDiscountCode", "tblAuditionApplicant", "DiscountCodeID", "tblDiscountCode", "DiscountCodeID"))
            ' tblDLInvoice has its own Debtor column. An applicant therefore reaches tblDebtor
            ' both through its own Debtor column and through this invoice link followed by the
            ' invoice's Debtor.
            .Add(New DataSchemaRelationshipModel("FK_tblAuditionApplicant_tblDLInvoice", "tblAuditionApplicant", "InvoiceTransID", "tblDLInvoice", "TransID"))
            .Add(New DataSchemaRelationshipModel("FK_tblAuditionApplicant_tblInterestSource", "tblAuditionApplicant", "InterestSource", "tblInterestSource", "InterestSource"))
            ' LeaveReason leads to tblLeaveReason.LeaveReason from six tables. These are the
            ' audition applicant, event delegate, exam session applicant, group member, study
            ' member and tuition applicant tables, all with the same column name.
            .Add(New DataSchemaRelationshipModel("FK_tblAuditionApplicant_tblLeaveReason", "tblAuditionApplicant", "LeaveReason", "tblLeaveReason", "LeaveReason"))
            ' tblTortenixForm.TortenixForm is the parent of form columns on many tables. Those
            ' columns are named AdditionalInformationForm, HireInformationForm,
            ' MedicalInformationForm, AuditionResultForm, InstrumentInformationForm,
            ' DetailedMedicalForm or TortenixForm. Only the last keeps the parent's column name.
            .Add(New DataSchemaRelationshipModel("FK_tblAuditionApplicant_tblTortenixForm", "tblAuditionApplicant", "AdditionalInformationForm", "tblTortenixForm", "TortenixForm"))
            ' tblPupil.PupilID is a parent in many entries, and every one of them uses the child
            ' column name PupilID.
            .Add(New DataSchemaRelationshipModel("FK_tblAuditionApplicant_tblPupil", "tblAuditionApplicant", "PupilID", "tblPupil", "PupilID"))
            .Add(New DataSchemaRelationshipModel("FK_tblAuditionApplicant_tblVATCode", "tblAuditionApplicant", "VATCode", "tblVATCode", "VATCode"))
            ' tblAuditionApplicantItem joins an applicant to an audition item. The entries that
            ' follow add board, grade, genre, duration and subject in the same shape as
            ' tblApplicationAuditionItem.
            .Add(New DataSchemaRelationshipModel("FK_tblAuditionApplicantItem_tblAuditionApplicant", "tblAuditionApplicantItem", "AuditionApplicant", "tblAuditionApplicant", "AuditionApplicant"))
            ' tblAuditionItem.Audition leads back to tblAudition. An applicant item therefore
            ' reaches tblAudition by two paths, one through its applicant and one through its
            ' item, and each path takes two steps.
            .Add(New DataSchemaRelationshipModel("FK_tblAuditionApplicantItem_tblAuditionItem", "tblAuditionApplicantItem", "AuditionItem", "tblAuditionItem", "AuditionItem"))
            .Add(New DataSchemaRelationshipModel("FK_tblAuditionApplicantItem_tblExamBoard", "tblAuditionApplicantItem", "ExamBoard", "tblExamBoard", "ExamBoard"))
            .Add(New DataSchemaRelationshipModel("FK_tblAuditionApplicantItem_tblExamBoardGrade", "tblAuditionApplicantItem", "ExamBoardGrade", "tblExamBoardGrade", "ExamBoardGrade"))
            ' Here the current-estimate grade column sits under the key ending 1.
            .Add(New DataSchemaRelationshipModel("FK_tblAuditionApplicantItem_tblExamBoardGrade1", "tblAuditionApplicantItem", "ExamBoardGradeCurrentEstimate", "tblExamBoardGrade", "ExamBoardGrade"))
            .Add(New DataSchemaRelationshipModel("FK_tblAuditionApplicantItem_tblGenre", "tblAuditionApplicantItem", "Genre", "tblGenre", "Genre"))
            .Add(New DataSchemaRelationshipModel("FK_tblAuditionApplicantItem_tblLearningDuration", "tblAuditionApplicantItem", "LearningDuration", "tblLearningDuration", "LearningDuration"))
            .Add(New DataSchemaRelationshipModel("FK_tblAuditionApplicantItem_tblSubject", "tblAuditionApplicantItem", "Subject", "tblSubject", "Subject"))
            ' tblAuditionApplicantItemTimeSlot has two parents: the applicant item here and an
            ' audition item time slot in the next entry. Both of those lead on to tblAuditionItem,
            ' so the two paths end at the same table after two steps each.
            .Add(New DataSchemaRelationshipModel("FK_tblAuditionApplicantItemTimeSlot_tblAuditionApplicantItem", "tblAuditionApplicantItemTimeSlot", "AuditionApplicantItem", "tblAuditionApplicantItem", "AuditionApplicantItem"))
            ' The key name repeats the child table's name, but the parent argument is
            ' tblAuditionItemTimeSlot. The parent column AuditionItemTimeSlot is also not the same
            ' as the child table's own name.
            .Add(New DataSchemaRelationshipModel("FK_tblAuditionApplicantItemTimeSlot_tblAuditionApplicantItemTimeSlot", "tblAuditionApplicantItemTimeSlot", "AuditionItemTimeSlot", "tblAuditionItemTimeSlot", "AuditionItemTimeSlot"))
            ' tblAuditionEvidence hangs off tblAuditionApplicant. In the same way,
            ' tblApplicationEvidence hangs off tblApplicationLine and tblEventEvidence hangs off
            ' tblEventDelegate.
            .Add(New DataSchemaRelationshipModel("FK_tblAuditionEvidence_tblAuditionApplicant", "tblAuditionEvidence", "AuditionApplicant", "tblAuditionApplicant", "AuditionApplicant"))
            ' tblAuditionExamBoard, tblAuditionGenre and tblAuditionSubject each have exactly two
            ' parents: tblAudition and one of tblExamBoard, tblGenre or tblSubject. Each row joins
            ' an audition to one of those.
            .Add(New DataSchemaRelationshipModel("FK_tblAuditionExamBoard_tblAudition", "tblAuditionExamBoard", "Audition", "tblAudition", "Audition"))
            .Add(New DataSchemaRelationshipModel("FK_tblAuditionExamBoard_tblExamBoard", "tblAuditionExamBoard", "ExamBoard", "tblExamBoard", "ExamBoard"))
            .Add(New DataSchemaRelationshipModel("FK_tblAuditionGenre_tblAudition", "tblAuditionGenre", "Audition", "tblAudition", "Audition"))
            .Add(New DataSchemaRelationshipModel("FK_tblAuditionGenre_tblGenre", "tblAuditionGenre", "Genre", "tblGenre", "Genre"))
            ' tblAuditionItem.Audition and tblAuditionItemTimeSlot.AuditionItem form a two-step
            ' chain from a time slot up to an audition.
            .Add(New DataSchemaRelationshipModel("FK_tblAuditionItem_tblAudition", "tblAuditionItem", "Audition", "tblAudition", "Audition"))
            .Add(New DataSchemaRelationshipModel("FK_tblAuditionItemTimeSlot_tblAuditionItem", "tblAuditionItemTimeSlot", "AuditionItem", "tblAuditionItem", "AuditionItem"))
            .Add(New DataSchemaRelationshipModel("FK_tblAuditionSubject_tblAudition", "tblAuditionSubject", "Audition", "tblAudition", "Audition"))
            .Add(New DataSchemaRelationshipModel("FK_tblAuditionSubject_tblSubject", "tblAuditionSubject", "Subject", "tblSubject", "Subject"))
            ' tblBooker.Booker refers to tblContact.ContactID. Any link ending at tblBooker.Booker
            ' therefore reaches a contact in one more step.
            .Add(New DataSchemaRelationshipModel("FK_tblBooker_tblContact", "tblBooker", "Booker", "tblContact", "ContactID"))
            ' tblCampaignStage.Campaign leads to tblCampaign.Campaign, and
            ' tblContactActivity.CampaignStage leads to tblCampaignStage. tblDataPoint also points
            ' at tblCampaign, through its Campaign column.
            .Add(New DataSchemaRelationshipModel("FK_tblCampaignStage_tblCampaign", "tblCampaignStage", "Campaign", "tblCampaign", "Campaign"))
            ' The tblPaymentSchedule entries sit between the Campaign and CardTransaction entries,
            ' not in alphabetical place. Anything that depends on position in this list has to
            ' allow for it.
            .Add(New DataSchemaRelationshipModel("FK_tblPaymentSchedule_tblDebtor", "tblPaymentSchedule", "Debtor", "tblDebtor", "Debtor"))
            ' tblPaymentSchedule has two parents, tblDebtor and tblDLInvoice. tblDLInvoice also
            ' has a Debtor column, so a schedule reaches a debtor directly and through its
            ' invoice.
            .Add(New DataSchemaRelationshipModel("FK_tblPaymentSchedule_tblDLInvoice", "tblPaymentSchedule", "InvoiceTransID", "tblDLInvoice", "TransID"))
            ' tblOnlinePayment.PaymentScheduleLine leads to this line table. From an online
            ' payment, the path to a debtor is PaymentScheduleLine to tblPaymentScheduleLine, then
            ' PaymentSchedule to tblPaymentSchedule, then Debtor to tblDebtor.
            .Add(New DataSchemaRelationshipModel("FK_tblPaymentScheduleLine_tblPaymentSchedule", "tblPaymentScheduleLine", "PaymentSchedule", "tblPaymentSchedule", "PaymentSchedule"))
            ' tblPaymentScheduleLine has five links to tblCardTransaction: CardTransaction1 to 4
            ' and CardTransactionManual. Each key suffix is one less than the column number, and
            ' the key without a suffix carries CardTransaction1.
            .Add(New DataSchemaRelationshipModel("FK_tblPaymentScheduleLine_tblCardTransaction", "tblPaymentScheduleLine", "CardTransaction1", "tblCardTransaction", "CardTransaction"))
            .Add(New DataSchemaRelationshipModel("FK_tblPaymentScheduleLine_tblCardTransaction1", "tblPaymentScheduleLine", "CardTransaction2", "tblCardTransaction", "CardTransaction"))
            .Add(New DataSchemaRelationshipModel("FK_tblPaymentScheduleLine_tblCardTransaction2", "tblPaymentScheduleLine", "CardTransaction3", "tblCardTransaction", "CardTransaction"))
            .Add(New DataSchemaRelationshipModel("FK_tblPaymentScheduleLine_tblCardTransaction3", "tblPaymentScheduleLine", "CardTransaction4", "tblCardTransaction", "CardTransaction"))
            .Add(New DataSchemaRelationshipModel("FK_tblPaymentScheduleLine_tblCardTransaction4", "tblPaymentScheduleLine", "CardTransactionManual", "tblCardTransaction", "CardTransaction"))
            ' The key name ends in tblContactActivity, but the parent argument is
            ' tblContactActivityItem. The six email columns on tblPaymentScheduleLine all end at
            ' that item table.
            .Add(New DataSchemaRelationshipModel("FK_tblPaymentScheduleLine_tblContactActivity", "tblPaymentScheduleLine", "CardTransactionSuccessEmail", "tblContactActivityItem", "ContactActivityItem"))
            ' Only the NoticeEmail column uses the unsuffixed ContactActivityItem key. For the
            ' four FailedEmail columns the key suffix equals the number in the column name. This
            ' differs from the card transaction keys above, where the suffix is one less.
            .Add(New DataSchemaRelationshipModel("FK_tblPaymentScheduleLine_tblContactActivityItem", "tblPaymentScheduleLine", "CardTransactionNoticeEmail", "tblContactActivityItem", "ContactActivityItem"))
            .Add(New DataSchemaRelationshipModel("FK_tblPaymentScheduleLine_tblContactActivityItem1", "tblPaymentScheduleLine", "CardTransaction1FailedEmail", "tblContactActivityItem", "ContactActivityItem"))
            .Add(New DataSchemaRelationshipModel("FK_tblPaymentScheduleLine_tblContactActivityItem2", "tblPaymentScheduleLine", "CardTransaction2FailedEmail", "tblContactActivityItem", "ContactActivityItem"))
            .Add(New DataSchemaRelationshipModel("FK_tblPaymentScheduleLine_tblContactActivityItem3", "tblPaymentScheduleLine", "CardTransaction3FailedEmail", "tblContactActivityItem", "ContactActivityItem"))
            .Add(New DataSchemaRelationshipModel("FK_tblPaymentScheduleLine_tblContactActivityItem4", "tblPaymentScheduleLine", "CardTransaction4FailedEmail", "tblContactActivityItem", "ContactActivityItem"))
            ' ParentCardTransaction refers back into tblCardTransaction, so card transactions can
            ' form chains. A walk up the chain must check for a repeated row before stepping
            ' again.
            .Add(New DataSchemaRelationshipModel("FK_tblCardTransaction_tblCardTransaction", "tblCardTransaction", "ParentCardTransaction", "tblCardTransaction", "CardTransaction"))
            ' tblCardTransaction points at tblDebtor and tblDLInvoice as well as at itself. A
            ' payment schedule line can therefore reach an invoice through any of its five card
            ' transaction columns.
            .Add(New DataSchemaRelationshipModel("FK_tblCardTransaction_tblDebtor", "tblCardTransaction", "Debtor", "tblDebtor", "Debtor"))
            .Add(New DataSchemaRelationshipModel("FK_tblCardTransaction_tblDLInvoice", "tblCardTransaction", "InvoiceTransID", "tblDLInvoice", "TransID"))
            ' tblArea.Area is the parent here and on tblSchool and tblTeacher, always through a
            ' column named Area.
            .Add(New DataSchemaRelationshipModel("FK_tblCentre_tblArea", "tblCentre", "Area", "tblArea", "Area"))
            ' tblEvent.CentreID and tblGroup.CentreID lead to tblCentre.CentreID, and this entry
            ' leads from there to tblContact. An event or group reaches a contact through its
            ' centre in two steps.
            .Add(New DataSchemaRelationshipModel("FK_tblCentre_tblContact", "tblCentre", "CentreID", "tblContact", "ContactID"))
            ' The key name says tblContact1, but the parent argument is tblTeacher.TeacherID,
            ' reached through the Manager column.
            .Add(New DataSchemaRelationshipModel("FK_tblCentre_tblContact1", "tblCentre", "Manager", "tblTeacher", "TeacherID"))
            ' tblLanguage.Language is the parent here and on tblProspectusItemLanguage.
            .Add(New DataSchemaRelationshipModel("FK_tblConfiguration_tblLanguage", "tblConfiguration", "Language", "tblLanguage", "Language"))
            ' This is the only entry that names tblContact as the child, through BusinessType. In
            ' every other entry that names tblContact, it is the parent.
            .Add(New DataSchemaRelationshipModel("FK_tblContact_tblBusinessType", "tblContact", "BusinessType", "tblBusinessType", "BusinessType"))
            ' The key name says tblCampaign, but the parent argument is tblCampaignStage, through
            ' the CampaignStage column.
            .Add(New DataSchemaRelationshipModel("FK_tblContactActivity_tblCampaign", "tblContactActivity", "CampaignStage", "tblCampaignStage", "CampaignStage"))
            ' UserID leads to tblUser.UserID. The same target is reached from dashboard parts,
            ' error logs, function logs, invoice lines, refunds, events, issue team members,
            ' service types and user rights. Their child columns include UserID, CreatedBy,
            ' AuthorisedBy, ApprovedBy, Manager and AssistantManager.
            .Add(New DataSchemaRelationshipModel("FK_tblContactActivity_tblUser", "tblContactActivity", "UserID", "tblUser", "UserID"))
            ' tblContactActivity.ContactActivity is the parent of attachments here and of
            ' tblContactActivityItem. tblContactActivityEvent hangs off the item, one level lower,
            ' so an event reaches an activity in two steps.
            .Add(New DataSchemaRelationshipModel("FK_tblContactActivityAttachment_tblContactActivity", "tblContactActivityAttachment", "ContactActivity", "tblContactActivity", "ContactActivity"))
            .Add(New DataSchemaRelationshipModel("FK_tblContactActivityEvent_tblContactActivityItem", "tblContactActivityEvent", "ContactActivityItem", "tblContactActivityItem", "ContactActivityItem"))
            ' tblContactActivityItem links to tblContact twice, through Recipient and through
            ' ContactID. Lookups must keep the two apart by child column.
            .Add(New DataSchemaRelationshipModel("FK_tblContactActivityItem_tblContact", "tblContactActivityItem", "Recipient", "tblContact", "ContactID"))
            .Add(New DataSchemaRelationshipModel("FK_tblContactActivityItem_tblContact1", "tblContactActivityItem", "ContactID", "tblContact", "ContactID"))
            ' tblContactActivityItem sits between tblContactActivity above and
            ' tblContactActivityEvent below. It is also the target of the six email columns on
            ' tblPaymentScheduleLine.
            .Add(New DataSchemaRelationshipModel("FK_tblContactActivityItem_tblContactActivity", "tblContactActivityItem", "ContactActivity", "tblContactActivity", "ContactActivity"))
            ' tblContactAssociation joins two contacts. ChildContactID is used here, and ContactID
            ' appears under a key naming tblParentContactID two entries on. Both end at
            ' tblContact.ContactID, so a query that reads both ends must join tblContact twice.
            .Add(New DataSchemaRelationshipModel("FK_tblContactAssociation_tblContact", "tblContactAssociation", "ChildContactID", "tblContact", "ContactID"))
            ' tblJobRole.JobRole is the parent here and on tblTeacher.JobRole.
            .Add(New DataSchemaRelationshipModel("FK_tblContactAssociation_tblJobRole", "tblContactAssociation", "JobRole", "tblJobRole", "JobRole"))
            .Add(New DataSchemaRelationshipModel("FK_tblContactAssociation_tblParentContactID", "tblContactAssociation", "ContactID", "tblContact", "ContactID"))
            .Add(New DataSchemaRelationshipModel("FK_tblContactAssociation_tblPersona", "tblContactAssociation", "Persona", "tblPersona", "Persona"))
            ' tblContactConsent has two parents, tblContact and tblConsentQuestion.
            ' tblApplicationContactConsent has the same shape, except that it points at
            ' tblApplication instead of tblContact.
            .Add(New DataSchemaRelationshipModel("FK_tblContactConsent_tblContact", "tblContactConsent", "ContactID", "tblContact", "ContactID"))
            ' Both halves of this key name say ContactConsent, but the parent argument is
            ' tblConsentQuestion.ConsentQuestion.
            .Add(New DataSchemaRelationshipModel("FK_tblContactConsent_tblContactConsent", "tblContactConsent", "ConsentQuestion", "tblConsentQuestion", "ConsentQuestion"))
            ' tblCustomer.CustomerID leads to tblContact.ContactID. tblCustomerAssociation,
            ' tblIssue, tblProductLicence and tblSMSPurchaseLog lead to tblCustomer.CustomerID, so
            ' each of them is two steps from tblContact.
            .Add(New DataSchemaRelationshipModel("FK_tblCustomer_tblContact", "tblCustomer", "CustomerID", "tblContact", "ContactID"))
            .Add(New DataSchemaRelationshipModel("FK_tblCustomerAssociation_tblCustomer", "tblCustomerAssociation", "CustomerID", "tblCustomer", "CustomerID"))
            ' tblQuery.QueryID is the parent of tblDashboardItem and of tblQueryPredicate.
            ' tblDashboardPart points at both of those, so a part reaches tblQuery by two routes.
            .Add(New DataSchemaRelationshipModel("FK_tblDashboardItem_tblQuery", "tblDashboardItem", "QueryID", "tblQuery", "QueryID"))
            .Add(New DataSchemaRelationshipModel("FK_tblDashboardPart_tblDashboardItem", "tblDashboardPart", "DashboardItem", "tblDashboardItem", "DashboardItem"))
            .Add(New DataSchemaRelationshipModel("FK_tblDashboardPart_tblQueryPredicate", "tblDashboardPart", "QueryPredicateID", "tblQueryPredicate", "QueryPredicateID"))
            .Add(New DataSchemaRelationshipModel("FK_tblDashboardPart_tblUser", "tblDashboardPart", "UserID", "tblUser", "UserID"))
            ' tblDataPointEvent hangs off tblDataPoint, which hangs off tblCampaign, and the event
            ' also points at tblContact. A data point event therefore connects a contact to a
            ' campaign, reaching the campaign in two steps.
            .Add(New DataSchemaRelationshipModel("FK_tblDataPoint_tblCampaign", "tblDataPoint", "Campaign", "tblCampaign", "Campaign"))
            .Add(New DataSchemaRelationshipModel("FK_tblDataPointEvent_tblContact", "tblDataPointEvent", "ContactID", "tblContact", "ContactID"))
            .Add(New DataSchemaRelationshipModel("FK_tblDataPointEvent_tblDataPoint", "tblDataPointEvent", "DataPoint", "tblDataPoint", "DataPoint"))
            ' tblDebtor.Debtor refers to tblContact.ContactID, and many tables point at
            ' tblDebtor.Debtor. For example, tblDLInvoice.Debtor leads to tblDebtor.Debtor and
            ' then to tblContact.ContactID.
            .Add(New DataSchemaRelationshipModel("FK_tblDebtor_tblContact", "tblDebtor", "Debtor", "tblContact", "ContactID"))
            ' tblRemission.Remission is the parent here and on the Remission columns of
            ' tblDLInvoiceLine, tblGroupMember, tblHire and tblTuitionApplicant. It is also the
            ' parent of PayerRemission on tblDLInvoiceLine.
            .Add(New DataSchemaRelationshipModel("FK_tblDebtor_tblRemission", "tblDebtor", "Remission", "tblRemission", "Remission"))
            ' tblDiary has six parents: a plan year, an assessment, an owner contact, a register
            ' key, a task result and a venue room. Only Owner uses a child column name that
            ' differs from its parent column name.
            .Add(New DataSchemaRelationshipModel("FK_tblDiary_tblActivityPlanYear", "tblDiary", "ActivityPlanYear", "tblActivityPlanYear", "ActivityPlanYear"))
            ' tblAssessment.Assessment is also the parent of tblTeacherSubject.ToAssessment, where
            ' the child column adds the prefix To.
            .Add(New DataSchemaRelationshipModel("FK_tblDiary_tblAssessment", "tblDiary", "Assessment", "tblAssessment", "Assessment"))
            .Add(New DataSchemaRelationshipModel("FK_tblDiary_tblContact", "tblDiary", "Owner", "tblContact", "ContactID"))
            .Add(New DataSchemaRelationshipModel("FK_tblDiary_tblRegisterKey", "tblDiary", "RegisterKey", "tblRegisterKey", "RegisterKey"))
            .Add(New DataSchemaRelationshipModel("FK_tblDiary_tblTaskResult", "tblDiary", "TaskResult", "tblTaskResult", "TaskResult"))
            .Add(New DataSchemaRelationshipModel("FK_tblDiary_tblVenueRoom", "tblDiary", "VenueRoom", "tblVenueRoom", "VenueRoom"))
            ' tblDiscountCode has six parents: level, section, audition, event, exam session and
            ' service type. Each child column name matches its parent column name.
            .Add(New DataSchemaRelationshipModel("FK_tblDiscountCode_tblActivityLevel", "tblDiscountCode", "ActivityLevel", "tblActivityLevel", "ActivityLevel"))
            .Add(New DataSchemaRelationshipModel("FK_tblDiscountCode_tblActivitySection", "tblDiscountCode", "ActivitySection", "tblActivitySection", "ActivitySection"))
            .Add(New DataSchemaRelationshipModel("FK_tblDiscountCode_tblAudition", "tblDiscountCode", "Audition", "tblAudition", "Audition"))
            .Add(New DataSchemaRelationshipModel("FK_tblDiscountCode_tblEvent", "tblDiscountCode", "EventID", "tblEvent", "EventID"))
            .Add(New DataSchemaRelationshipModel("FK_tblDiscountCode_tblExamSession", "tblDiscountCode", "ExamSession", "tblExamSession", "ExamSession"))
            .Add(New DataSchemaRelationshipModel("FK_tblDiscountCode_tblServiceType", "tblDiscountCode", "ServiceType", "tblServiceType", "ServiceType"))
            ' tblDLInvoice has two parents, tblAcademicYear and tblDebtor. Every InvoiceTransID
            ' and DepositInvoiceTransID column in the list ends at tblDLInvoice.TransID, so
            ' bookings, payments, receipts and refunds all meet at this table.
            .Add(New DataSchemaRelationshipModel("FK_tblDLInvoice_tblAcademicYear", "tblDLInvoice", "AcademicYear", "tblAcademicYear", "AcademicYear"))
            .Add(New DataSchemaRelationshipModel("FK_tblDLInvoice_tblDebtor", "tblDLInvoice", "Debtor", "tblDebtor", "Debtor"))
            ' Fifteen entries name tblDLInvoiceLine as the child, and two of them point back at
            ' tblDLInvoiceLine itself.
            .Add(New DataSchemaRelationshipModel("FK_tblDLInvoiceLine_tblActivityRate", "tblDLInvoiceLine", "ActivityRate", "tblActivityRate", "ActivityRate"))
            .Add(New DataSchemaRelationshipModel("FK_tblDLInvoiceLine_tblBursary", "tblDLInvoiceLine", "Bursary1", "tblBursary", "Bursary"))
            .Add(New DataSchemaRelationshipModel("FK_tblDLInvoiceLine_tblBursary1", "tblDLInvoiceLine", "Bursary2", "tblBursary", "Bursary"))
            ' DiscountCodeID leads to tblDiscountCode on invoice lines, just as it does on
            ' tblAuditionApplicant, tblEventDelegate and tblExamSessionApplicant.
            .Add(New DataSchemaRelationshipModel("FK_tblDLInvoiceLine_tblDiscountCode", "tblDLInvoiceLine", "DiscountCodeID", "tblDiscountCode", "DiscountCodeID"))
            ' TransID here leads to tblDLInvoice.TransID. On tblDLRefundLine, a column also named
            ' TransID leads to tblDLRefund.TransID instead. The same child column name points at
            ' two different tables, so the fourth argument decides which header a line belongs to.
            .Add(New DataSchemaRelationshipModel("FK_tblDLInvoiceLine_tblDLInvoice", "tblDLInvoiceLine", "TransID", "tblDLInvoice", "TransID"))
            ' SubsidyTransLineID refers to another row of tblDLInvoiceLine. Lines can therefore
            ' point at lines, and a walk over them must stop on a row it has already visited.
            .Add(New DataSchemaRelationshipModel("FK_tblDLInvoiceLine_tblDLInvoiceLine", "tblDLInvoiceLine", "SubsidyTransLineID", "tblDLInvoiceLine", "TransLineID"))
            ' The child and parent are both tblDLInvoiceLine.TransLineID. Code that treats each
            ' entry as a step to a different column will not move forward on this one.
            .Add(New DataSchemaRelationshipModel("FK_tblDLInvoiceLine_tblDLInvoiceLine1", "tblDLInvoiceLine", "TransLineID", "tblDLInvoiceLine", "TransLineID"))
            .Add(New DataSchemaRelationshipModel("FK_tblDLInvoiceLine_tblLedgerCode", "tblDLInvoiceLine", "LedgerCode", "tblLedgerCode", "LedgerCode"))
            .Add(New DataSchemaRelationshipModel("FK_tblDLInvoiceLine_tblPupil", "tblDLInvoiceLine", "PupilID", "tblPupil", "PupilID"))
            ' tblDLInvoiceLine has two links to tblRemission: Remission under the plain key and
            ' PayerRemission under the key ending 1.
            .Add(New DataSchemaRelationshipModel("FK_tblDLInvoiceLine_tblRemission", "tblDLInvoiceLine", "Remission", "tblRemission", "Remission"))
            .Add(New DataSchemaRelationshipModel("FK_tblDLInvoiceLine_tblRemission1", "tblDLInvoiceLine", "PayerRemission", "tblRemission", "Remission"))
            .Add(New DataSchemaRelationshipModel("FK_tblDLInvoiceLine_tblServiceType", "tblDLInvoiceLine", "ServiceType", "tblServiceType", "ServiceType"))
            ' On invoice lines, CreatedBy sits under the plain tblUser key and AuthorisedBy under
            ' the key ending 1. tblDLRefund uses the opposite order, with AuthorisedBy plain and
            ' CreatedBy under 1. The suffix does not tell which user column a key carries.
            .Add(New DataSchemaRelationshipModel("FK_tblDLInvoiceLine_tblUser", "tblDLInvoiceLine", "CreatedBy", "tblUser", "UserID"))
            .Add(New DataSchemaRelationshipModel("FK_tblDLInvoiceLine_tblUser1", "tblDLInvoiceLine", "AuthorisedBy", "tblUser", "UserID"))
            .Add(New DataSchemaRelationshipModel("FK_tblDLInvoiceLine_tblVATCode", "tblDLInvoiceLine", "VATCode", "tblVATCode", "VATCode"))
            ' tblDLReceipt has three parents: tblCardTransaction, tblDebtor and tblDLInvoice. A
            ' receipt reaches tblDebtor three ways: directly, through its invoice, and through its
            ' card transaction.
            .Add(New DataSchemaRelationshipModel("FK_tblDLReceipt_tblCardTransaction", "tblDLReceipt", "CardTransaction", "tblCardTransaction", "CardTransaction"))
            .Add(New DataSchemaRelationshipModel("FK_tblDLReceipt_tblDebtor", "tblDLReceipt", "Debtor", "tblDebtor", "Debtor"))
            .Add(New DataSchemaRelationshipModel("FK_tblDLReceipt_tblDLInvoice", "tblDLReceipt", "InvoiceTransID", "tblDLInvoice", "TransID"))
            .Add(New DataSchemaRelationshipModel("FK_tblDLRefund_tblDebtor", "tblDLRefund", "Debtor", "tblDebtor", "Debtor"))
            .Add(New DataSchemaRelationshipModel("FK_tblDLRefund_tblDLInvoice", "tblDLRefund", "InvoiceTransID", "tblDLInvoice", "TransID"))
            .Add(New DataSchemaRelationshipModel("FK_tblDLRefund_tblUser", "tblDLRefund", "AuthorisedBy", "tblUser", "UserID"))
            .Add(New DataSchemaRelationshipModel("FK_tblDLRefund_tblUser1", "tblDLRefund", "CreatedBy", "tblUser", "UserID"))
            ' tblDLRefundLine points at tblDLRefund through TransID and also at
            ' tblCardTransaction. A refund line reaches tblDLInvoice in two steps through its
            ' refund header.
            .Add(New DataSchemaRelationshipModel("FK_tblDLRefundLine_tblCardTransaction", "tblDLRefundLine", "CardTransaction", "tblCardTransaction", "CardTransaction"))
            .Add(New DataSchemaRelationshipModel("FK_tblDLRefundLine_tblDLRefund", "tblDLRefundLine", "TransID", "tblDLRefund", "TransID"))
            ' tblDocumentTemplateVersion is the only child of tblDocumentTemplate in this list.
            .Add(New DataSchemaRelationshipModel("FK_tblDocumentTemplateVersion_tblDocumentTemplate", "tblDocumentTemplateVersion", "DocumentTemplate", "tblDocumentTemplate", "DocumentTemplate"))
            ' ErrorLog refers to tblErrorLog.ErrorLog, the same table and column. Recursive walks
            ' over error logs need a visited check.
            .Add(New DataSchemaRelationshipModel("FK_tblErrorLog_tblErrorLog", "tblErrorLog", "ErrorLog", "tblErrorLog", "ErrorLog"))
            .Add(New DataSchemaRelationshipModel("FK_tblErrorLog_tblUser", "tblErrorLog", "UserID", "tblUser", "UserID"))
            ' Eleven entries name tblEvent as the child. Two of them point at tblUser, through
            ' CreatedBy and ApprovedBy.
            .Add(New DataSchemaRelationshipModel("FK_tblEvent_tblActivityCancelReason", "tblEvent", "ActivityCancelReason", "tblActivityCancelReason", "ActivityCancelReason"))
            .Add(New DataSchemaRelationshipModel("FK_tblEvent_tblActivityLevel", "tblEvent", "ActivityLevel", "tblActivityLevel", "ActivityLevel"))
            .Add(New DataSchemaRelationshipModel("FK_tblEvent_tblActivitySection", "tblEvent", "ActivitySection", "tblActivitySection", "ActivitySection"))
            ' CentreID leads to tblCentre.CentreID. From there, tblCentre.Manager leads to
            ' tblTeacher and then to tblContact, so an event reaches a contact through its
            ' centre's manager in three steps.
            .Add(New DataSchemaRelationshipModel("FK_tblEvent_tblCentre", "tblEvent", "CentreID", "tblCentre", "CentreID"))
            .Add(New DataSchemaRelationshipModel("FK_tblEvent_tblLedgerCode", "tblEvent", "LedgerCode", "tblLedgerCode", "LedgerCode"))
            .Add(New DataSchemaRelationshipModel("FK_tblEvent_tblTortenixForm", "tblEvent", "AdditionalInformationForm", "tblTortenixForm", "TortenixForm"))
            .Add(New DataSchemaRelationshipModel("FK_tblEvent_tblServiceType", "tblEvent", "ServiceType", "tblServiceType", "ServiceType"))
            ' PrimaryTeacherID refers to tblTeacher.TeacherID, and the child column name adds
            ' "Primary". The child column name is not the parent column name.
            .Add(New DataSchemaRelationshipModel("FK_tblEvent_tblTeacher", "tblEvent", "PrimaryTeacherID", "tblTeacher", "TeacherID"))
            ' CreatedBy takes the plain tblUser key and ApprovedBy takes the key ending 1.
            .Add(New DataSchemaRelationshipModel("FK_tblEvent_tblUser", "tblEvent", "CreatedBy", "tblUser", "UserID"))
            .Add(New DataSchemaRelationshipModel("FK_tblEvent_tblUser1", "tblEvent", "ApprovedBy", "tblUser", "UserID"))
            .Add(New DataSchemaRelationshipModel("FK_tblEvent_tblVATCode", "tblEvent", "VATCode", "tblVATCode", "VATCode"))
            ' tblEventCategoryRelationship joins tblEvent to tblActivityCategory. It is the only
            ' child of tblActivityCategory in this list.
            .Add(New DataSchemaRelationshipModel("FK_tblEventCategoryRelationship_tblActivityCategory", "tblEventCategoryRelationship", "ActivityCategory", "tblActivityCategory", "ActivityCategory"))
            .Add(New DataSchemaRelationshipModel("FK_tblEventCategoryRelationship_tblEvent", "tblEventCategoryRelationship", "EventID", "tblEvent", "EventID"))
            .Add(New DataSchemaRelationshipModel("FK_tblEventDelegate_tblBursary", "tblEventDelegate", "Bursary1", "tblBursary", "Bursary"))
            .Add(New DataSchemaRelationshipModel("FK_tblEventDelegate_tblBursary1", "tblEventDelegate", "Bursary2", "tblBursary", "Bursary"))
            .Add(New DataSchemaRelationshipModel("FK_tblEventDelegate_tblContact", "tblEventDelegate", "Booker", "tblContact", "ContactID"))
            .Add(New DataSchemaRelationshipModel("FK_tblEventDelegate_tblDebtor", "tblEventDelegate", "Debtor", "tblDebtor", "Debtor"))
            .Add(New DataSchemaRelationshipModel("FK_tblEventDelegate_tblDiscountCode", "tblEventDelegate", "DiscountCodeID", "tblDiscountCode", "DiscountCodeID"))
            .Add(New DataSchemaRelationshipModel("FK_tblEventDelegate_tblDLInvoice", "tblEventDelegate", "InvoiceTransID", "tblDLInvoice", "TransID"))
            ' tblEventDelegate has two invoice links, InvoiceTransID and DepositInvoiceTransID,
            ' and both end at tblDLInvoice.TransID.
            .Add(New DataSchemaRelationshipModel("FK_tblEventDelegate_tblDLInvoice1", "tblEventDelegate", "DepositInvoiceTransID", "tblDLInvoice", "TransID"))
            ' tblEventDelegateExtra, tblEventEvidence and tblEventPayment lead to
            ' tblEventDelegate.EventDelegate, and this entry leads on to tblEvent. Each of those
            ' three is two steps from an event.
            .Add(New DataSchemaRelationshipModel("FK_tblEventDelegate_tblEvent", "tblEventDelegate", "EventID", "tblEvent", "EventID"))
            .Add(New DataSchemaRelationshipModel("FK_tblEventDelegate_tblInterestSource", "tblEventDelegate", "InterestSource", "tblInterestSource", "InterestSource"))
            .Add(New DataSchemaRelationshipModel("FK_tblEventDelegate_tblLeaveReason", "tblEventDelegate", "LeaveReason", "tblLeaveReason", "LeaveReason"))
            .Add(New DataSchemaRelationshipModel("FK_tblEventDelegate_tblTortenixForm", "tblEventDelegate", "AdditionalInformationForm", "tblTortenixForm", "TortenixForm"))
            .Add(New DataSchemaRelationshipModel("FK_tblEventDelegate_tblPupil", "tblEventDelegate", "PupilID", "tblPupil", "PupilID"))
            .Add(New DataSchemaRelationshipModel("FK_tblEventDelegate_tblVATCode", "tblEventDelegate", "VATCode", "tblVATCode", "VATCode"))
            ' tblEventDelegateExtra has the same shape as tblApplicationLineEventExtra: both join
            ' a booking row to tblEventExtra. This table also carries its own VAT code link.
            .Add(New DataSchemaRelationshipModel("FK_tblEventDelegateExtra_tblEventDelegate", "tblEventDelegateExtra", "EventDelegate", "tblEventDelegate", "EventDelegate"))
            .Add(New DataSchemaRelationshipModel("FK_tblEventDelegateExtra_tblEventExtra", "tblEventDelegateExtra", "EventExtra", "tblEventExtra", "EventExtra"))
            .Add(New DataSchemaRelationshipModel("FK_tblEventDelegateExtra_tblVATCode", "tblEventDelegateExtra", "VATCode", "tblVATCode", "VATCode"))
            .Add(New DataSchemaRelationshipModel("FK_tblEventEvidence_tblEventDelegate", "tblEventEvidence", "EventDelegate", "tblEventDelegate", "EventDelegate"))
            ' tblEventExtra belongs to an event through EventID and carries its own ledger code
            ' and VAT code links.
            .Add(New DataSchemaRelationshipModel("FK_tblEventExtra_tblEvent", "tblEventExtra", "EventID", "tblEvent", "EventID"))
            .Add(New DataSchemaRelationshipModel("FK_tblEventExtra_tblLedgerCode", "tblEventExtra", "LedgerCode", "tblLedgerCode", "LedgerCode"))
            .Add(New DataSchemaRelationshipModel("FK_tblEventExtra_tblVATCode", "tblEventExtra", "VATCode", "tblVATCode", "VATCode"))
            ' tblEventPayment matches tblStudyPayment entry for entry. Each has a payment
            ' schedule, a card transaction, an invoice and one booking parent: tblEventDelegate
            ' here and tblStudyMember there.
            .Add(New DataSchemaRelationshipModel("FK_tblEventPayment_tblPaymentSchedule", "tblEventPayment", "PaymentSchedule", "tblPaymentSchedule", "PaymentSchedule"))
            .Add(New DataSchemaRelationshipModel("FK_tblEventPayment_tblCardTransaction", "tblEventPayment", "CardTransaction", "tblCardTransaction", "CardTransaction"))
            .Add(New DataSchemaRelationshipModel("FK_tblEventPayment_tblDLInvoice", "tblEventPayment", "InvoiceTransID", "tblDLInvoice", "TransID"))
            .Add(New DataSchemaRelationshipModel("FK_tblEventPayment_tblEventDelegate", "tblEventPayment", "EventDelegate", "tblEventDelegate", "EventDelegate"))
            ' tblExamBoard.ExamBoard is the parent of tblExamBoardCentre, tblExamBoardGrade and
            ' tblExamBoardSubject. It is also the parent of the ExamBoard columns on the audition,
            ' exam session and pupil exam tables.
            .Add(New DataSchemaRelationshipModel("FK_tblExamBoardCentre_tblExamBoard", "tblExamBoardCentre", "ExamBoard", "tblExamBoard", "ExamBoard"))
            .Add(New DataSchemaRelationshipModel("FK_tblExamBoardGrade_tblExamBoard", "tblExamBoardGrade", "ExamBoard", "tblExamBoard", "ExamBoard"))
            .Add(New DataSchemaRelationshipModel("FK_tblExamBoardSubject_tblExamBoard", "tblExamBoardSubject", "ExamBoard", "tblExamBoard", "ExamBoard"))
            ' tblExamBoardSubject has exactly two parents and joins a board to a subject.
            .Add(New DataSchemaRelationshipModel("FK_tblExamBoardSubject_tblSubject", "tblExamBoardSubject", "Subject", "tblSubject", "Subject"))
            ' Eight entries name tblExamSession as the child, one of them its self-link.
            ' tblDiscountCode.ExamSession also points at it.
            .Add(New DataSchemaRelationshipModel("FK_tblExamSession_tblActivityLevel", "tblExamSession", "ActivityLevel", "tblActivityLevel", "ActivityLevel"))
            .Add(New DataSchemaRelationshipModel("FK_tblExamSession_tblActivitySection", "tblExamSession", "ActivitySection", "tblActivitySection", "ActivitySection"))
            .Add(New DataSchemaRelationshipModel("FK_tblExamSession_tblExamBoard", "tblExamSession", "ExamBoard", "tblExamBoard", "ExamBoard"))
            ' The child and parent are both tblExamSession.ExamSession, so this is another
            ' self-link that recursive walks must guard against.
            .Add(New DataSchemaRelationshipModel("FK_tblExamSession_tblExamSession", "tblExamSession", "ExamSession", "tblExamSession", "ExamSession"))
            .Add(New DataSchemaRelationshipModel("FK_tblExamSession_tblLedgerCode", "tblExamSession", "LedgerCode", "tblLedgerCode", "LedgerCode"))
            .Add(New DataSchemaRelationshipModel("FK_tblExamSession_tblTortenixForm", "tblExamSession", "AdditionalInformationForm", "tblTortenixForm", "TortenixForm"))
            .Add(New DataSchemaRelationshipModel("FK_tblExamSession_tblServiceType", "tblExamSession", "ServiceType", "tblServiceType", "ServiceType"))
            .Add(New DataSchemaRelationshipModel("FK_tblExamSession_tblVATCode", "tblExamSession", "VATCode", "tblVATCode", "VATCode"))
            ' tblExamSessionApplicant has the same booking shape as tblAuditionApplicant and
            ' tblEventDelegate: bursaries, booker, debtor, discount code, invoice, interest
            ' source, leave reason, form, pupil and VAT code. It also has its own exam centre,
            ' grade, session and subject links.
            .Add(New DataSchemaRelationshipModel("FK_tblExamSessionApplicant_tblBursary", "tblExamSessionApplicant", "Bursary1", "tblBursary", "Bursary"))
            .Add(New DataSchemaRelationshipModel("FK_tblExamSessionApplicant_tblBursary1", "tblExamSessionApplicant", "Bursary2", "tblBursary", "Bursary"))
            .Add(New DataSchemaRelationshipModel("FK_tblExamSessionApplicant_tblContact", "tblExamSessionApplicant", "Booker", "tblContact", "ContactID"))
            .Add(New DataSchemaRelationshipModel("FK_tblExamSessionApplicant_tblDebtor", "tblExamSessionApplicant", "Debtor", "tblDebtor", "Debtor"))
            .Add(New DataSchemaRelationshipModel("FK_tblExamSessionApplicant_tblDiscountCode", "tblExamSessionApplicant", "DiscountCodeID", "tblDiscountCode", "DiscountCodeID"))
            .Add(New DataSchemaRelationshipModel("FK_tblExamSessionApplicant_tblDLInvoice", "tblExamSessionApplicant", "InvoiceTransID", "tblDLInvoice", "TransID"))
            .Add(New DataSchemaRelationshipModel("FK_tblExamSessionApplicant_tblExamBoardCentre", "tblExamSessionApplicant", "ExamCentre", "tblExamBoardCentre", "ExamBoardCentre"))
            .Add(New DataSchemaRelationshipModel("FK_tblExamSessionApplicant_tblExamBoardGrade", "tblExamSessionApplicant", "ExamBoardGrade", "tblExamBoardGrade", "ExamBoardGrade"))
            ' tblExamSessionApplicant reaches tblExamBoard in three ways. It can go through
            ' ExamSession and then the session's ExamBoard, through ExamCentre and then the
            ' centre's ExamBoard, or through ExamBoardGrade and then the grade's ExamBoard.
            .Add(New DataSchemaRelationshipModel("FK_tblExamSessionApplicant_tblExamSession", "tblExamSessionApplicant", "ExamSession", "tblExamSession", "ExamSession"))
            .Add(New DataSchemaRelationshipModel("FK_tblExamSessionApplicant_tblInterestSource", "tblExamSessionApplicant", "InterestSource", "tblInterestSource", "InterestSource"))
            .Add(New DataSchemaRelationshipModel("FK_tblExamSessionApplicant_tblLeaveReason", "tblExamSessionApplicant", "LeaveReason", "tblLeaveReason", "LeaveReason"))
            .Add(New DataSchemaRelationshipModel("FK_tblExamSessionApplicant_tblTortenixForm", "tblExamSessionApplicant", "AdditionalInformationForm", "tblTortenixForm", "TortenixForm"))
            .Add(New DataSchemaRelationshipModel("FK_tblExamSessionApplicant_tblPupil", "tblExamSessionApplicant", "PupilID", "tblPupil", "PupilID"))
            .Add(New DataSchemaRelationshipModel("FK_tblExamSessionApplicant_tblSubject", "tblExamSessionApplicant", "Subject", "tblSubject", "Subject"))
            .Add(New DataSchemaRelationshipModel("FK_tblExamSessionApplicant_tblVATCode", "tblExamSessionApplicant", "VATCode", "tblVATCode", "VATCode"))
            ' tblExamSessionGrade, tblExamSessionSubject and tblExamSessionTimeSlot all hang off
            ' tblExamSession.ExamSession. The time slot also points at tblExamSessionApplicant,
            ' which itself points at tblExamSession, so a slot reaches a session by two routes.
            .Add(New DataSchemaRelationshipModel("FK_tblExamSessionGrade_tblExamBoardGrade", "tblExamSessionGrade", "ExamBoardGrade", "tblExamBoardGrade", "ExamBoardGrade"))
            .Add(New DataSchemaRelationshipModel("FK_tblExamSessionGrade_tblExamSession", "tblExamSessionGrade", "ExamSession", "tblExamSession", "ExamSession"))
            .Add(New DataSchemaRelationshipModel("FK_tblExamSessionSubject_tblExamSession", "tblExamSessionSubject", "ExamSession", "tblExamSession", "ExamSession"))
            .Add(New DataSchemaRelationshipModel("FK_tblExamSessionSubject_tblSubject", "tblExamSessionSubject", "Subject", "tblSubject", "Subject"))
            .Add(New DataSchemaRelationshipModel("FK_tblExamSessionTimeSlot_tblExamSession", "tblExamSessionTimeSlot", "ExamSession", "tblExamSession", "ExamSession"))
            .Add(New DataSchemaRelationshipModel("FK_tblExamSessionTimeSlot_tblExamSessionApplicant", "tblExamSessionTimeSlot", "ExamSessionApplicant", "tblExamSessionApplicant", "ExamSessionApplicant"))
            .Add(New DataSchemaRelationshipModel("FK_tblFunctionLog_tblUser", "tblFunctionLog", "UserID", "tblUser", "UserID"))
            ' Eleven entries name tblGroup as the child, including its self-link on GroupID.
            .Add(New DataSchemaRelationshipModel("FK_tblGroup_tblActivityLevel", "tblGroup", "ActivityLevel", "tblActivityLevel", "ActivityLevel"))
            .Add(New DataSchemaRelationshipModel("FK_tblGroup_tblActivityRate", "tblGroup", "ActivityRate", "tblActivityRate", "ActivityRate"))
            .Add(New DataSchemaRelationshipModel("FK_tblGroup_tblActivitySection", "tblGroup", "ActivitySection", "tblActivitySection", "ActivitySection"))
            .Add(New DataSchemaRelationshipModel("FK_tblGroup_tblCentre", "tblGroup", "CentreID", "tblCentre", "CentreID"))
            ' tblDepartment.Department is the parent of tblGroup.Department and of
            ' tblServiceType.Department. Because tblGroup also points at tblServiceType, a group
            ' reaches a department both directly and through its service type.
            .Add(New DataSchemaRelationshipModel("FK_tblGroup_tblDepartment", "tblGroup", "Department", "tblDepartment", "Department"))
            .Add(New DataSchemaRelationshipModel("FK_tblGroup_tblGenre", "tblGroup", "Genre", "tblGenre", "Genre"))
            ' The child and parent are both tblGroup.GroupID. Group walks must stop on a repeat.
            .Add(New DataSchemaRelationshipModel("FK_tblGroup_tblGroup", "tblGroup", "GroupID", "tblGroup", "GroupID"))
            .Add(New DataSchemaRelationshipModel("FK_tblGroup_tblLedgerCode", "tblGroup", "LedgerCode", "tblLedgerCode", "LedgerCode"))
            .Add(New DataSchemaRelationshipModel("FK_tblGroup_tblServiceType", "tblGroup", "ServiceType", "tblServiceType", "ServiceType"))
            ' TeacherID leads to tblTeacher.TeacherID, which leads to tblContact.ContactID. A
            ' group therefore reaches a contact through its teacher in two steps, and through its
            ' centre in two steps as well.
            .Add(New DataSchemaRelationshipModel("FK_tblGroup_tblTeacher", "tblGroup", "TeacherID", "tblTeacher", "TeacherID"))
            .Add(New DataSchemaRelationshipModel("FK_tblGroup_tblVATCode", "tblGroup", "VATCode", "tblVATCode", "VATCode"))
            ' tblGroupEquipment hangs off tblGroup, and tblGroupEquipmentOrder hangs off the
            ' equipment. The order also names a group member and an invoice, so an order reaches
            ' tblGroup either through the equipment or through the member.
            .Add(New DataSchemaRelationshipModel("FK_tblGroupEquipment_tblGroup", "tblGroupEquipment", "GroupID", "tblGroup", "GroupID"))
            .Add(New DataSchemaRelationshipModel("FK_tblGroupEquipmentOrder_tblDLInvoice", "tblGroupEquipmentOrder", "InvoiceTransID", "tblDLInvoice", "TransID"))
            .Add(New DataSchemaRelationshipModel("FK_tblGroupEquipmentOrder_tblGroupEquipment", "tblGroupEquipmentOrder", "GroupEquipment", "tblGroupEquipment", "GroupEquipment"))
            .Add(New DataSchemaRelationshipModel("FK_tblGroupEquipmentOrder_tblGroupMember", "tblGroupEquipmentOrder", "GroupMemberID", "tblGroupMember", "GroupMemberID"))
            ' Eleven entries name tblGroupMember as the child. AuditionApplicant links a
            ' membership to a tblAuditionApplicant row, and tblStudyMember has the same link.
            .Add(New DataSchemaRelationshipModel("FK_tblGroupMember_tblAuditionApplicant", "tblGroupMember", "AuditionApplicant", "tblAuditionApplicant", "AuditionApplicant"))
            .Add(New DataSchemaRelationshipModel("FK_tblGroupMember_tblBooker", "tblGroupMember", "Booker", "tblBooker", "Booker"))
            .Add(New DataSchemaRelationshipModel("FK_tblGroupMember_tblBursary", "tblGroupMember", "Bursary1", "tblBursary", "Bursary"))
            .Add(New DataSchemaRelationshipModel("FK_tblGroupMember_tblBursary1", "tblGroupMember", "Bursary2", "tblBursary", "Bursary"))
            .Add(New DataSchemaRelationshipModel("FK_tblGroupMember_tblDebtor", "tblGroupMember", "Debtor", "tblDebtor", "Debtor"))
            .Add(New DataSchemaRelationshipModel("FK_tblGroupMember_tblGroup", "tblGroupMember", "GroupID", "tblGroup", "GroupID"))
            .Add(New DataSchemaRelationshipModel("FK_tblGroupMember_tblLeaveReason", "tblGroupMember", "LeaveReason", "tblLeaveReason", "LeaveReason"))
            .Add(New DataSchemaRelationshipModel("FK_tblGroupMember_tblTortenixForm", "tblGroupMember", "AdditionalInformationForm", "tblTortenixForm", "TortenixForm"))
            .Add(New DataSchemaRelationshipModel("FK_tblGroupMember_tblPupil", "tblGroupMember", "PupilID", "tblPupil", "PupilID"))
            .Add(New DataSchemaRelationshipModel("FK_tblGroupMember_tblRemission", "tblGroupMember", "Remission", "tblRemission", "Remission"))
            .Add(New DataSchemaRelationshipModel("FK_tblGroupMember_tblSubject", "tblGroupMember", "Subject", "tblSubject", "Subject"))
            ' tblGroupSubject hangs off tblGroup by GroupID, and this is the only entry that names
            ' tblGroupSubject.
            .Add(New DataSchemaRelationshipModel("FK_tblGroupSubject_tblGroup", "tblGroupSubject", "GroupID", "tblGroup", "GroupID"))
            ' Ten entries name tblHire as the child. HirerID leads straight to
            ' tblContact.ContactID, while Booker leads to tblBooker and only then to tblContact.
            .Add(New DataSchemaRelationshipModel("FK_tblHire_tblActivityRate", "tblHire", "ActivityRate", "tblActivityRate", "ActivityRate"))
            .Add(New DataSchemaRelationshipModel("FK_tblHire_tblBooker", "tblHire", "Booker", "tblBooker", "Booker"))
            .Add(New DataSchemaRelationshipModel("FK_tblHire_tblBursary", "tblHire", "Bursary1", "tblBursary", "Bursary"))
            .Add(New DataSchemaRelationshipModel("FK_tblHire_tblBursary1", "tblHire", "Bursary2", "tblBursary", "Bursary"))
            .Add(New DataSchemaRelationshipModel("FK_tblHire_tblContact", "tblHire", "HirerID", "tblContact", "ContactID"))
            .Add(New DataSchemaRelationshipModel("FK_tblHire_tblTortenixForm", "tblHire", "AdditionalInformationForm", "tblTortenixForm", "TortenixForm"))
            .Add(New DataSchemaRelationshipModel("FK_tblHire_tblPupil", "tblHire", "PupilID", "tblPupil", "PupilID"))
            .Add(New DataSchemaRelationshipModel("FK_tblHire_tblRemission", "tblHire", "Remission", "tblRemission", "Remission"))
            ' tblResourceGroup.ResourceGroup is also the parent of tblResource and
            ' tblResourceType. tblResource.ResourceType leads to tblResourceType, which again
            ' leads to tblResourceGroup, so resource, type and group are linked in a triangle.
            .Add(New DataSchemaRelationshipModel("FK_tblHire_tblResourceGroup", "tblHire", "ResourceGroup", "tblResourceGroup", "ResourceGroup"))
            .Add(New DataSchemaRelationshipModel("FK_tblHire_tblServiceType", "tblHire", "ServiceType", "tblServiceType", "ServiceType"))
            ' tblHireAssignment joins a hire to a resource. A resource then reaches its group by
            ' two paths: directly, and through its type.
            .Add(New DataSchemaRelationshipModel("FK_tblHireAssignment_tblHire", "tblHireAssignment", "HireID", "tblHire", "HireID"))
            .Add(New DataSchemaRelationshipModel("FK_tblHireAssignment_tblResource", "tblHireAssignment", "ResourceID", "tblResource", "ResourceID"))
            ' The key name speaks of tblInstrument and tblInstrumentLocation, but the arguments
            ' link tblResource.ResourceLocation to tblResourceLocation.ResourceLocation. Use the
            ' arguments.
            .Add(New DataSchemaRelationshipModel("FK_tblInstrument_tblInstrumentLocation", "tblResource", "ResourceLocation", "tblResourceLocation", "ResourceLocation"))
            ' tblIssue has five parents: a customer, plus four lookup tables for area,
            ' classification, severity and team.
            .Add(New DataSchemaRelationshipModel("FK_tblIssue_tblCustomer", "tblIssue", "CustomerID", "tblCustomer", "CustomerID"))
            .Add(New DataSchemaRelationshipModel("FK_tblIssue_tblIssueArea", "tblIssue", "IssueArea", "tblIssueArea", "IssueArea"))
            .Add(New DataSchemaRelationshipModel("FK_tblIssue_tblIssueClassification", "tblIssue", "IssueClassification", "tblIssueClassification", "IssueClassification"))
            .Add(New DataSchemaRelationshipModel("FK_tblIssue_tblIssueSeverity", "tblIssue", "IssueSeverity", "tblIssueSeverity", "IssueSeverity"))
            .Add(New DataSchemaRelationshipModel("FK_tblIssue_tblIssueTeam", "tblIssue", "IssueTeam", "tblIssueTeam", "IssueTeam"))
            ' tblIssueEvent hangs off tblIssue, and tblIssueEventAttachment hangs off
            ' tblIssueEvent. An attachment is therefore two steps from an issue and three from
            ' tblCustomer.
            .Add(New DataSchemaRelationshipModel("FK_tblIssueEvent_tblIssue", "tblIssueEvent", "IssueID", "tblIssue", "IssueID"))
            .Add(New DataSchemaRelationshipModel("FK_tblIssueEventAttachment_tblIssueEvent", "tblIssueEventAttachment", "IssueEventID", "tblIssueEvent", "IssueEventID"))
            ' tblIssueTeamMember joins tblIssueTeam to tblUser. tblIssue also points at
            ' tblIssueTeam, so an issue reaches users through its team.
            .Add(New DataSchemaRelationshipModel("FK_tblIssueTeamMember_tblIssueTeam", "tblIssueTeamMember", "IssueTeam", "tblIssueTeam", "IssueTeam"))
            .Add(New DataSchemaRelationshipModel("FK_tblIssueTeamMember_tblUser", "tblIssueTeamMember", "UserID", "tblUser", "UserID"))
            ' tblMarketingListItem joins a contact to a marketing list, with one entry for each of
            ' its two parents.
            .Add(New DataSchemaRelationshipModel("FK_tblMarketingListItem_tblContact", "tblMarketingListItem", "ContactID", "tblContact", "ContactID"))
            .Add(New DataSchemaRelationshipModel("FK_tblMarketingListItem_tblMarketingList", "tblMarketingListItem", "MarketingList", "tblMarketingList", "MarketingList"))
            ' tblOnlinePayment reaches tblDLInvoice directly through InvoiceTransID. It reaches it
            ' again through its schedule line, taking PaymentScheduleLine, then PaymentSchedule,
            ' then InvoiceTransID.
            .Add(New DataSchemaRelationshipModel("FK_tblOnlinePayment_tblPaymentScheduleLine", "tblOnlinePayment", "PaymentScheduleLine", "tblPaymentScheduleLine", "PaymentScheduleLine"))
            .Add(New DataSchemaRelationshipModel("FK_tblOnlinePayment_tblDebtor", "tblOnlinePayment", "Debtor", "tblDebtor", "Debtor"))
            .Add(New DataSchemaRelationshipModel("FK_tblOnlinePayment_tblDLInvoice", "tblOnlinePayment", "InvoiceTransID", "tblDLInvoice", "TransID"))
            ' The child and parent are both tblOnlinePayment.OnlinePayment, another self-link.
            .Add(New DataSchemaRelationshipModel("FK_tblOnlinePayment_tblOnlinePayment", "tblOnlinePayment", "OnlinePayment", "tblOnlinePayment", "OnlinePayment"))
            ' tblParameterEducation has thirteen links to tblEmailTemplate.EmailTemplate. The
            ' numbers in the key names do not follow the columns, and because the entries are
            ' ordered by name, 10 to 13 come before 2. Match on the child column.
            .Add(New DataSchemaRelationshipModel("FK_tblParameterEducation_tblEmailTemplate1", "tblParameterEducation", "EmailTemplateAccountVerification", "tblEmailTemplate", "EmailTemplate"))
            .Add(New DataSchemaRelationshipModel("FK_tblParameterEducation_tblEmailTemplate10", "tblParameterEducation", "EmailTemplateScheduledPaymentAmended", "tblEmailTemplate", "EmailTemplate"))
            .Add(New DataSchemaRelationshipModel("FK_tblParameterEducation_tblEmailTemplate11", "tblParameterEducation", "EmailTemplateRefundSuccess", "tblEmailTemplate", "EmailTemplate"))
            .Add(New DataSchemaRelationshipModel("FK_tblParameterEducation_tblEmailTemplate12", "tblParameterEducation", "EmailTemplateNewOrganisationDebtor", "tblEmailTemplate", "EmailTemplate"))
            .Add(New DataSchemaRelationshipModel("FK_tblParameterEducation_tblEmailTemplate13", "tblParameterEducation", "EmailTemplateFailedPaymentScheduleCancelled", "tblEmailTemplate", "EmailTemplate"))
            .Add(New DataSchemaRelationshipModel("FK_tblParameterEducation_tblEmailTemplate2", "tblParameterEducation", "EmailTemplateCardExpired", "tblEmailTemplate", "EmailTemplate"))
            ' EmailTemplateFailedPayment is a prefix of
            ' EmailTemplateFailedPaymentScheduleCancelled, which sits under the key ending 13. A
            ' lookup by child column must compare the whole name, not a prefix.
            .Add(New DataSchemaRelationshipModel("FK_tblParameterEducation_tblEmailTemplate3", "tblParameterEducation", "EmailTemplateFailedPayment", "tblEmailTemplate", "EmailTemplate"))
            .Add(New DataSchemaRelationshipModel("FK_tblParameterEducation_tblEmailTemplate4", "tblParameterEducation", "EmailTemplateInvoicePaymentProcessed", "tblEmailTemplate", "EmailTemplate"))
            .Add(New DataSchemaRelationshipModel("FK_tblParameterEducation_tblEmailTemplate5", "tblParameterEducation", "EmailTemplateNewAccount", "tblEmailTemplate", "EmailTemplate"))
            .Add(New DataSchemaRelationshipModel("FK_tblParameterEducation_tblEmailTemplate6", "tblParameterEducation", "EmailTemplatePaymentAndScheduleSuccess", "tblEmailTemplate", "EmailTemplate"))
            .Add(New DataSchemaRelationshipModel("FK_tblParameterEducation_tblEmailTemplate7", "tblParameterEducation", "EmailTemplatePaymentSuccess", "tblEmailTemplate", "EmailTemplate"))
            .Add(New DataSchemaRelationshipModel("FK_tblParameterEducation_tblEmailTemplate8", "tblParameterEducation", "EmailTemplateScheduledPayment", "tblEmailTemplate", "EmailTemplate"))
            .Add(New DataSchemaRelationshipModel("FK_tblParameterEducation_tblEmailTemplate9", "tblParameterEducation", "EmailTemplateScheduledPaymentProcessed", "tblEmailTemplate", "EmailTemplate"))
            ' tblTortenixFormItem is placed among the tblParameterEducation entries, so its place
            ' in the list says nothing about its table.
            .Add(New DataSchemaRelationshipModel("FK_tblTortenixFormItem_tblTortenixForm", "tblTortenixFormItem", "TortenixForm", "tblTortenixForm", "TortenixForm"))
            ' tblPayScale.PayScale is the parent here and on tblTeacherPayClaim and
            ' tblTeacherPayScale.
            .Add(New DataSchemaRelationshipModel("FK_tblPayScalePoint_tblPayScale", "tblPayScalePoint", "PayScale", "tblPayScale", "PayScale"))
            ' tblProductLicence joins tblCustomer to tblProduct, and the next entry is the only
            ' one that names tblProduct.
            .Add(New DataSchemaRelationshipModel("FK_tblProductLicence_tblCustomer", "tblProductLicence", "CustomerID", "tblCustomer", "CustomerID"))
            .Add(New DataSchemaRelationshipModel("FK_tblProductLicence_tblProduct", "tblProductLicence", "ProductID", "tblProduct", "ProductID"))
            ' tblProspectus hangs off tblServiceType. tblProspectusItem and tblProspectusVenue
            ' hang off tblProspectus, and tblProspectusItemLanguage hangs off the item, three
            ' levels below the service type.
            .Add(New DataSchemaRelationshipModel("FK_tblProspectus_tblServiceType", "tblProspectus", "ServiceType", "tblServiceType", "ServiceType"))
            ' tblProspectusItem has two form links, AdditionalInformationForm and
            ' InstrumentInformationForm, plus links to its prospectus and a teacher.
            ' tblTuitionApplicant.ProspectusItem points at it.
            .Add(New DataSchemaRelationshipModel("FK_tblProspectusItem_tblTortenixForm", "tblProspectusItem", "AdditionalInformationForm", "tblTortenixForm", "TortenixForm"))
            .Add(New DataSchemaRelationshipModel("FK_tblProspectusItem_tblTortenixForm1", "tblProspectusItem", "InstrumentInformationForm", "tblTortenixForm", "TortenixForm"))
            .Add(New DataSchemaRelationshipModel("FK_tblProspectusItem_tblProspectus", "tblProspectusItem", "Prospectus", "tblProspectus", "Prospectus"))
            .Add(New DataSchemaRelationshipModel("FK_tblProspectusItem_tblTeacher", "tblProspectusItem", "TeacherID", "tblTeacher", "TeacherID"))
            .Add(New DataSchemaRelationshipModel("FK_tblProspectusItemLanguage_tblLanguage", "tblProspectusItemLanguage", "Language", "tblLanguage", "Language"))
            .Add(New DataSchemaRelationshipModel("FK_tblProspectusItemLanguage_tblProspectusItem", "tblProspectusItemLanguage", "ProspectusItem", "tblProspectusItem", "ProspectusItem"))
            ' VenueID on tblProspectusVenue leads to tblContact.ContactID, as VenueID does on
            ' tblActivityPlan. tblApplicationLine and tblTeacherPayClaim use VenueContactID for
            ' the same target.
            .Add(New DataSchemaRelationshipModel("FK_tblProspectusVenue_tblContact", "tblProspectusVenue", "VenueID", "tblContact", "ContactID"))
            .Add(New DataSchemaRelationshipModel("FK_tblProspectusVenue_tblProspectus", "tblProspectusVenue", "Prospectus", "tblProspectus", "Prospectus"))
            ' tblPupil.PupilID refers to tblContact.ContactID, while many other tables refer to
            ' tblPupil.PupilID. Every pupil value is therefore also a contact value.
            .Add(New DataSchemaRelationshipModel("FK_tblPupil_tblContact", "tblPupil", "PupilID", "tblContact", "ContactID"))
            ' Here the contact key suffixes match the column numbers, because the plain tblContact
            ' key is taken by PupilID. The relationship type keys below follow another pattern:
            ' the plain key carries Contact1RelationshipType and the key ending 1 carries
            ' Contact2RelationshipType.
            .Add(New DataSchemaRelationshipModel("FK_tblPupil_tblContact1", "tblPupil", "Contact1ID", "tblContact", "ContactID"))
            .Add(New DataSchemaRelationshipModel("FK_tblPupil_tblContact2", "tblPupil", "Contact2ID", "tblContact", "ContactID"))
            ' tblPupil has eight links to tblDisability.Disability. The key suffixes skip 2 and
            ' are off by one for the first two columns: Disability2 sits under the key ending "1",
            ' while Disability3 sits under the key ending "3".
            .Add(New DataSchemaRelationshipModel("FK_tblPupil_tblDisability", "tblPupil", "Disability1", "tblDisability", "Disability"))
            .Add(New DataSchemaRelationshipModel("FK_tblPupil_tblDisability1", "tblPupil", "Disability2", "tblDisability", "Disability"))
            .Add(New DataSchemaRelationshipModel("FK_tblPupil_tblDisability3", "tblPupil", "Disability3", "tblDisability", "Disability"))
            .Add(New DataSchemaRelationshipModel("FK_tblPupil_tblDisability4", "tblPupil", "Disability4", "tblDisability", "Disability"))
            .Add(New DataSchemaRelationshipModel("FK_tblPupil_tblDisability5", "tblPupil", "Disability5", "tblDisability", "Disability"))
            .Add(New DataSchemaRelationshipModel("FK_tblPupil_tblDisability6", "tblPupil", "Disability6", "tblDisability", "Disability"))
            .Add(New DataSchemaRelationshipModel("FK_tblPupil_tblDisability7", "tblPupil", "Disability7", "tblDisability", "Disability"))
            .Add(New DataSchemaRelationshipModel("FK_tblPupil_tblDisability8", "tblPupil", "Disability8", "tblDisability", "Disability"))
            ' tblEthnicGroup is reached only from tblPupil.
            .Add(New DataSchemaRelationshipModel("FK_tblPupil_tblEthnicGroup", "tblPupil", "EthnicGroup", "tblEthnicGroup", "EthnicGroup"))
            .Add(New DataSchemaRelationshipModel("FK_tblPupil_tblRelationshipType", "tblPupil", "Contact1RelationshipType", "tblRelationshipType", "RelationshipType"))
            .Add(New DataSchemaRelationshipModel("FK_tblPupil_tblRelationshipType1", "tblPupil", "Contact2RelationshipType", "tblRelationshipType", "RelationshipType"))
            ' tblPupilExam has three parents: an exam board, a pupil and a teacher. Both the pupil
            ' and the teacher lead on to tblContact, so one exam row reaches tblContact by two
            ' different paths.
            .Add(New DataSchemaRelationshipModel("FK_tblPupilExam_tblExamBoard", "tblPupilExam", "ExamBoard", "tblExamBoard", "ExamBoard"))
            .Add(New DataSchemaRelationshipModel("FK_tblPupilExam_tblPupil", "tblPupilExam", "PupilID", "tblPupil", "PupilID"))
            .Add(New DataSchemaRelationshipModel("FK_tblPupilExam_tblTeacher", "tblPupilExam", "TeacherID", "tblTeacher", "TeacherID"))
            ' tblPupilSchool joins a pupil to a school. tblSchool.SchoolID in turn leads to
            ' tblContact.ContactID, just as tblPupil.PupilID does.
            .Add(New DataSchemaRelationshipModel("FK_tblPupilSchool_tblPupil", "tblPupilSchool", "PupilID", "tblPupil", "PupilID"))
            .Add(New DataSchemaRelationshipModel("FK_tblPupilSchool_tblSchool", "tblPupilSchool", "SchoolID", "tblSchool", "SchoolID"))
            ' tblQnADocumentAnswer hangs off tblQnADocument. A question therefore reaches a
            ' document in two steps, taking QnADocumentAnswer and then QnADocument.
            .Add(New DataSchemaRelationshipModel("FK_tblQnADocumentAnswer_tblQnADocument", "tblQnADocumentAnswer", "QnADocument", "tblQnADocument", "QnADocument"))
            ' The child here is tblQnADocumentQuestion, which refers to tblQnADocumentAnswer. Code
            ' building a tree from this list must follow that direction, not one based on the
            ' table names.
            .Add(New DataSchemaRelationshipModel("FK_tblQnADocumentQuestion_tblQnADocumentAnswer", "tblQnADocumentQuestion", "QnADocumentAnswer", "tblQnADocumentAnswer", "QnADocumentAnswer"))
            ' tblDashboardPart points at tblQueryPredicate, which hangs off tblQuery here. A
            ' dashboard part therefore reaches tblQuery through its predicate and also through its
            ' dashboard item.
            .Add(New DataSchemaRelationshipModel("FK_tblQueryPredicate_tblQuery", "tblQueryPredicate", "QueryID", "tblQuery", "QueryID"))
            ' tblRepairer.RepairerID leads to tblContact.ContactID. tblResourceRepair points at
            ' both tblRepairer and tblResource, joining a repair to each.
            .Add(New DataSchemaRelationshipModel("FK_tblRepairer_tblContact", "tblRepairer", "RepairerID", "tblContact", "ContactID"))
            ' The report tables form two category chains: tblReportComment to
            ' tblReportCommentCategory, and tblReportTechnique to tblReportTechniqueCategory.
            ' tblReportDisciplineComment, tblReportDisciplineTechnique and tblReportTechniqueLevel
            ' each join two of these tables.
            .Add(New DataSchemaRelationshipModel("FK_tblReportComment_tblReportCommentCategory", "tblReportComment", "ReportCommentCategory", "tblReportCommentCategory", "ReportCommentCategory"))
            .Add(New DataSchemaRelationshipModel("FK_tblReportDisciplineComment_tblReportComment", "tblReportDisciplineComment", "ReportComment", "tblReportComment", "ReportComment"))
            .Add(New DataSchemaRelationshipModel("FK_tblReportDisciplineComment_tblReportDiscipline", "tblReportDisciplineComment", "ReportDiscipline", "tblReportDiscipline", "ReportDiscipline"))
            .Add(New DataSchemaRelationshipModel("FK_tblReportDisciplineTechnique_tblReportDiscipline", "tblReportDisciplineTechnique", "ReportDiscipline", "tblReportDiscipline", "ReportDiscipline"))
            .Add(New DataSchemaRelationshipModel("FK_tblReportDisciplineTechnique_tblReportTechnique", "tblReportDisciplineTechnique", "ReportTechnique", "tblReportTechnique", "ReportTechnique"))
            .Add(New DataSchemaRelationshipModel("FK_tblReportTechnique_tblReportTechniqueCategory", "tblReportTechnique", "ReportTechniqueCategory", "tblReportTechniqueCategory", "ReportTechniqueCategory"))
            .Add(New DataSchemaRelationshipModel("FK_tblReportTechniqueLevel_tblReportLevel", "tblReportTechniqueLevel", "ReportLevel", "tblReportLevel", "ReportLevel"))
            .Add(New DataSchemaRelationshipModel("FK_tblReportTechniqueLevel_tblReportTechnique", "tblReportTechniqueLevel", "ReportTechnique", "tblReportTechnique", "ReportTechnique"))
            ' tblResource has three parent entries: a group, a type, and tblResourceLocation under
            ' a key named after instruments.
            .Add(New DataSchemaRelationshipModel("FK_tblResource_tblResourceGroup", "tblResource", "ResourceGroup", "tblResourceGroup", "ResourceGroup"))
            .Add(New DataSchemaRelationshipModel("FK_tblResource_tblResourceType", "tblResource", "ResourceType", "tblResourceType", "ResourceType"))
            .Add(New DataSchemaRelationshipModel("FK_tblResourceGroup_tblActivityRate", "tblResourceGroup", "ActivityRate", "tblActivityRate", "ActivityRate"))
            ' The key name says tblInstrumentCategory, but the arguments link ResourceCategory to
            ' tblResourceCategory.ResourceCategory.
            .Add(New DataSchemaRelationshipModel("FK_tblResourceGroup_tblInstrumentCategory", "tblResourceGroup", "ResourceCategory", "tblResourceCategory", "ResourceCategory"))
            ' tblResourceGroup has four parents: a rate, a category, a ledger code and a VAT code.
            .Add(New DataSchemaRelationshipModel("FK_tblResourceGroup_tblLedgerCode", "tblResourceGroup", "LedgerCode", "tblLedgerCode", "LedgerCode"))
            .Add(New DataSchemaRelationshipModel("FK_tblResourceGroup_tblVATCode", "tblResourceGroup", "VATCode", "tblVATCode", "VATCode"))
            .Add(New DataSchemaRelationshipModel("FK_tblResourceRepair_tblRepairer", "tblResourceRepair", "RepairerID", "tblRepairer", "RepairerID"))
            .Add(New DataSchemaRelationshipModel("FK_tblResourceRepair_tblResource", "tblResourceRepair", "ResourceID", "tblResource", "ResourceID"))
            .Add(New DataSchemaRelationshipModel("FK_tblResourceType_tblResourceGroup", "tblResourceType", "ResourceGroup", "tblResourceGroup", "ResourceGroup"))
            ' Six entries name tblSchool as the child. SchoolID leads to tblContact.ContactID.
            ' tblWard also leads to tblLocalAuthority, so a school reaches a local authority
            ' directly and through its ward.
            .Add(New DataSchemaRelationshipModel("FK_tblSchool_tblArea", "tblSchool", "Area", "tblArea", "Area"))
            .Add(New DataSchemaRelationshipModel("FK_tblSchool_tblContact", "tblSchool", "SchoolID", "tblContact", "ContactID"))
            .Add(New DataSchemaRelationshipModel("FK_tblSchool_tblLocalAuthority", "tblSchool", "LocalAuthority", "tblLocalAuthority", "LocalAuthority"))
            .Add(New DataSchemaRelationshipModel("FK_tblSchool_tblSchoolCategory", "tblSchool", "SchoolCategory", "tblSchoolCategory", "SchoolCategory"))
            .Add(New DataSchemaRelationshipModel("FK_tblSchool_tblSchoolType", "tblSchool", "SchoolType", "tblSchoolType", "SchoolType"))
            .Add(New DataSchemaRelationshipModel("FK_tblSchool_tblWard", "tblSchool", "Ward", "tblWard", "Ward"))
            .Add(New DataSchemaRelationshipModel("FK_tblServiceType_tblDepartment", "tblServiceType", "Department", "tblDepartment", "Department"))
            ' tblServiceType links to tblEmailTemplate.EmailTemplate ten times. The key suffixes
            ' jump from 1 to 3 and are not in column order. Match on the child column, never on
            ' the number in the name.
            .Add(New DataSchemaRelationshipModel("FK_tblServiceType_tblEmailTemplate", "tblServiceType", "EmailTemplateApplicationSuccess", "tblEmailTemplate", "EmailTemplate"))
            .Add(New DataSchemaRelationshipModel("FK_tblServiceType_tblEmailTemplate1", "tblServiceType", "EmailTemplateWelcomeMessage", "tblEmailTemplate", "EmailTemplate"))
            .Add(New DataSchemaRelationshipModel("FK_tblServiceType_tblEmailTemplate10", "tblServiceType", "EmailTemplateStudyAccepted", "tblEmailTemplate", "EmailTemplate"))
            .Add(New DataSchemaRelationshipModel("FK_tblServiceType_tblEmailTemplate3", "tblServiceType", "EmailTemplateWithdrawalProcessed", "tblEmailTemplate", "EmailTemplate"))
            .Add(New DataSchemaRelationshipModel("FK_tblServiceType_tblEmailTemplate4", "tblServiceType", "EmailTemplateApplicationAccepted", "tblEmailTemplate", "EmailTemplate"))
            .Add(New DataSchemaRelationshipModel("FK_tblServiceType_tblEmailTemplate5", "tblServiceType", "EmailTemplateApplicationForApprovalSucesss", "tblEmailTemplate", "EmailTemplate"))
            .Add(New DataSchemaRelationshipModel("FK_tblServiceType_tblEmailTemplate6", "tblServiceType", "EmailTemplateApplicationRejected", "tblEmailTemplate", "EmailTemplate"))
            .Add(New DataSchemaRelationshipModel("FK_tblServiceType_tblEmailTemplate7", "tblServiceType", "EmailTemplateWaitingList", "tblEmailTemplate", "EmailTemplate"))
            .Add(New DataSchemaRelationshipModel("FK_tblServiceType_tblEmailTemplate8", "tblServiceType", "EmailTemplateWaitingListInvitation", "tblEmailTemplate", "EmailTemplate"))
            .Add(New DataSchemaRelationshipModel("FK_tblServiceType_tblEmailTemplate9", "tblServiceType", "EmailTemplateStudyOffer", "tblEmailTemplate", "EmailTemplate"))
            ' tblServiceTypeCategory is reached only from tblServiceType.
            .Add(New DataSchemaRelationshipModel("FK_tblServiceType_tblServiceTypeCategory", "tblServiceType", "ServiceTypeCategory", "tblServiceTypeCategory", "ServiceTypeCategory"))
            ' tblServiceType links to tblUser twice, through Manager and AssistantManager.
            .Add(New DataSchemaRelationshipModel("FK_tblServiceType_tblUser", "tblServiceType", "Manager", "tblUser", "UserID"))
            .Add(New DataSchemaRelationshipModel("FK_tblServiceType_tblUser1", "tblServiceType", "AssistantManager", "tblUser", "UserID"))
            .Add(New DataSchemaRelationshipModel("FK_tblSMSPurchaseLog_tblCustomer", "tblSMSPurchaseLog", "CustomerID", "tblCustomer", "CustomerID"))
            ' tblStudy has two parents, a service type and a VAT code. tblStudyItem and
            ' tblStudyMember hang off tblStudy, and tblStudyMemberItem joins a member to an item,
            ' so a member item reaches tblStudy by two paths.
            .Add(New DataSchemaRelationshipModel("FK_tblStudy_tblServiceType", "tblStudy", "ServiceType", "tblServiceType", "ServiceType"))
            .Add(New DataSchemaRelationshipModel("FK_tblStudy_tblVATCode", "tblStudy", "VATCode", "tblVATCode", "VATCode"))
            .Add(New DataSchemaRelationshipModel("FK_tblStudyItem_tblLedgerCode", "tblStudyItem", "LedgerCode", "tblLedgerCode", "LedgerCode"))
            .Add(New DataSchemaRelationshipModel("FK_tblStudyItem_tblStudy", "tblStudyItem", "Study", "tblStudy", "Study"))
            ' Ten entries name tblStudyMember as the child, one of them its link back to an
            ' earlier study member.
            .Add(New DataSchemaRelationshipModel("FK_tblStudyMember_tblAuditionApplicant", "tblStudyMember", "AuditionApplicant", "tblAuditionApplicant", "AuditionApplicant"))
            .Add(New DataSchemaRelationshipModel("FK_tblStudyMember_tblBursary", "tblStudyMember", "Bursary1", "tblBursary", "Bursary"))
            .Add(New DataSchemaRelationshipModel("FK_tblStudyMember_tblBursary1", "tblStudyMember", "Bursary2", "tblBursary", "Bursary"))
            .Add(New DataSchemaRelationshipModel("FK_tblStudyMember_tblDebtor", "tblStudyMember", "Debtor", "tblDebtor", "Debtor"))
            .Add(New DataSchemaRelationshipModel("FK_tblStudyMember_tblDLInvoice", "tblStudyMember", "InvoiceTransID", "tblDLInvoice", "TransID"))
            .Add(New DataSchemaRelationshipModel("FK_tblStudyMember_tblLeaveReason", "tblStudyMember", "LeaveReason", "tblLeaveReason", "LeaveReason"))
            .Add(New DataSchemaRelationshipModel("FK_tblStudyMember_tblPupil", "tblStudyMember", "PupilID", "tblPupil", "PupilID"))
            .Add(New DataSchemaRelationshipModel("FK_tblStudyMember_tblStudy", "tblStudyMember", "Study", "tblStudy", "Study"))
            ' PreviousStudyMember refers to tblStudyMember.StudyMember. Study memberships can
            ' therefore chain back through earlier ones, and a walk along the chain must stop on a
            ' repeat.
            .Add(New DataSchemaRelationshipModel("FK_tblStudyMember_tblStudyMember", "tblStudyMember", "PreviousStudyMember", "tblStudyMember", "StudyMember"))
            .Add(New DataSchemaRelationshipModel("FK_tblStudyMember_tblVATCode", "tblStudyMember", "VATCode", "tblVATCode", "VATCode"))
            .Add(New DataSchemaRelationshipModel("FK_tblStudyMemberItem_tblStudyItem", "tblStudyMemberItem", "StudyItem", "tblStudyItem", "StudyItem"))
            .Add(New DataSchemaRelationshipModel("FK_tblStudyMemberItem_tblStudyMember", "tblStudyMemberItem", "StudyMember", "tblStudyMember", "StudyMember"))
            .Add(New DataSchemaRelationshipModel("FK_tblStudyPayment_tblPaymentSchedule", "tblStudyPayment", "PaymentSchedule", "tblPaymentSchedule", "PaymentSchedule"))
            .Add(New DataSchemaRelationshipModel("FK_tblStudyPayment_tblCardTransaction", "tblStudyPayment", "CardTransaction", "tblCardTransaction", "CardTransaction"))
            .Add(New DataSchemaRelationshipModel("FK_tblStudyPayment_tblDLInvoice", "tblStudyPayment", "InvoiceTransID", "tblDLInvoice", "TransID"))
            .Add(New DataSchemaRelationshipModel("FK_tblStudyPayment_tblStudyMember", "tblStudyPayment", "StudyMember", "tblStudyMember", "StudyMember"))
            ' Six entries name tblTeacher as the child. They cover area, contact, faculty, job
            ' role, a line manager within tblTeacher itself, and a teacher contract.
            .Add(New DataSchemaRelationshipModel("FK_tblTeacher_tblArea", "tblTeacher", "Area", "tblArea", "Area"))
            ' tblTeacher.TeacherID refers to tblContact.ContactID. Every teacher value used
            ' elsewhere, such as TeacherID, Manager, Moderator or Partner, ends at a contact.
            .Add(New DataSchemaRelationshipModel("FK_tblTeacher_tblContact", "tblTeacher", "TeacherID", "tblContact", "ContactID"))
            ' tblFaculty is reached only from tblTeacher.
            .Add(New DataSchemaRelationshipModel("FK_tblTeacher_tblFaculty", "tblTeacher", "Faculty", "tblFaculty", "Faculty"))
            .Add(New DataSchemaRelationshipModel("FK_tblTeacher_tblJobRole", "tblTeacher", "JobRole", "tblJobRole", "JobRole"))
            ' LineManager refers to tblTeacher.TeacherID, so teachers form a reporting chain
            ' within one table. Walks up the chain need a visited check.
            .Add(New DataSchemaRelationshipModel("FK_tblTeacher_tblTeacher", "tblTeacher", "LineManager", "tblTeacher", "TeacherID"))
            ' tblTeacher.TeacherContract and tblTeacherContractYear.TeacherContract both lead to
            ' tblTeacherContract. tblTeacherContractYearAllowance hangs off the contract year, so
            ' an allowance reaches tblTeacherContract in two steps.
            .Add(New DataSchemaRelationshipModel("FK_tblTeacher_tblTeacherContract", "tblTeacher", "TeacherContract", "tblTeacherContract", "TeacherContract"))
            ' The key name says tblTeacherContract, but this entry links AcademicYear to
            ' tblAcademicYear. The TeacherContract link is the key ending "1" on the next line.
            .Add(New DataSchemaRelationshipModel("FK_tblTeacherContractYear_tblTeacherContract", "tblTeacherContractYear", "AcademicYear", "tblAcademicYear", "AcademicYear"))
            .Add(New DataSchemaRelationshipModel("FK_tblTeacherContractYear_tblTeacherContract1", "tblTeacherContractYear", "TeacherContract", "tblTeacherContract", "TeacherContract"))
            .Add(New DataSchemaRelationshipModel("FK_tblTeacherContractYearAllowance_tblTeacherContractYear", "tblTeacherContractYearAllowance", "TeacherContractYear", "tblTeacherContractYear", "TeacherContractYear"))
            ' The key name's child is written "tblTeacherContractYearAllowances", but the child
            ' table argument is tblTeacherContractYearAllowance. The Allowance column refers to
            ' tblActivity.Activity.
            .Add(New DataSchemaRelationshipModel("FK_tblTeacherContractYearAllowances_tblActivity", "tblTeacherContractYearAllowance", "Allowance", "tblActivity", "Activity"))
            ' tblTeacherFTE, tblTeacherPayClaim, tblTeacherPayment, tblTeacherPayScale,
            ' tblTeacherQualification and tblTeacherSubject all hang off tblTeacher.TeacherID
            ' through a column named TeacherID.
            .Add(New DataSchemaRelationshipModel("FK_tblTeacherFTE_tblTeacher", "tblTeacherFTE", "TeacherID", "tblTeacher", "TeacherID"))
            .Add(New DataSchemaRelationshipModel("FK_tblTeacherPayClaim_tblContact", "tblTeacherPayClaim", "VenueContactID", "tblContact", "ContactID"))
            .Add(New DataSchemaRelationshipModel("FK_tblTeacherPayClaim_tblLedgerCode", "tblTeacherPayClaim", "LedgerCode", "tblLedgerCode", "LedgerCode"))
            .Add(New DataSchemaRelationshipModel("FK_tblTeacherPayClaim_tblPayScale", "tblTeacherPayClaim", "PayScale", "tblPayScale", "PayScale"))
            .Add(New DataSchemaRelationshipModel("FK_tblTeacherPayClaim_tblTeacher", "tblTeacherPayClaim", "TeacherID", "tblTeacher", "TeacherID"))
            .Add(New DataSchemaRelationshipModel("FK_tblTeacherPayment_tblLedgerCode", "tblTeacherPayment", "LedgerCode", "tblLedgerCode", "LedgerCode"))
            .Add(New DataSchemaRelationshipModel("FK_tblTeacherPayment_tblTeacher1", "tblTeacherPayment", "TeacherID", "tblTeacher", "TeacherID"))
            .Add(New DataSchemaRelationshipModel("FK_tblTeacherPayScale_tblPayScale", "tblTeacherPayScale", "PayScale", "tblPayScale", "PayScale"))
            .Add(New DataSchemaRelationshipModel("FK_tblTeacherPayScale_tblTeacher", "tblTeacherPayScale", "TeacherID", "tblTeacher", "TeacherID"))
            .Add(New DataSchemaRelationshipModel("FK_tblTeacherQualification_tblTeacher", "tblTeacherQualification", "TeacherID", "tblTeacher", "TeacherID"))
            ' ToAssessment leads to tblAssessment.Assessment. The child column adds a To prefix
            ' that the parent column lacks.
            .Add(New DataSchemaRelationshipModel("FK_tblTeacherSubject_tblAssessment", "tblTeacherSubject", "ToAssessment", "tblAssessment", "Assessment"))
            .Add(New DataSchemaRelationshipModel("FK_tblTeacherSubject_tblSubject", "tblTeacherSubject", "Subject", "tblSubject", "Subject"))
            .Add(New DataSchemaRelationshipModel("FK_tblTeacherSubject_tblTeacher", "tblTeacherSubject", "TeacherID", "tblTeacher", "TeacherID"))
            ' Sixteen entries name tblTuitionApplicant as the child.
            .Add(New DataSchemaRelationshipModel("FK_tblTuitionApplicant_tblActivityPlan", "tblTuitionApplicant", "ActivityPlan", "tblActivityPlan", "ActivityPlan"))
            .Add(New DataSchemaRelationshipModel("FK_tblTuitionApplicant_tblActivityRate", "tblTuitionApplicant", "ActivityRate", "tblActivityRate", "ActivityRate"))
            .Add(New DataSchemaRelationshipModel("FK_tblTuitionApplicant_tblBooker", "tblTuitionApplicant", "Booker", "tblBooker", "Booker"))
            .Add(New DataSchemaRelationshipModel("FK_tblTuitionApplicant_tblBursary", "tblTuitionApplicant", "Bursary1", "tblBursary", "Bursary"))
            .Add(New DataSchemaRelationshipModel("FK_tblTuitionApplicant_tblBursary1", "tblTuitionApplicant", "Bursary2", "tblBursary", "Bursary"))
            .Add(New DataSchemaRelationshipModel("FK_tblTuitionApplicant_tblDebtor", "tblTuitionApplicant", "Debtor", "tblDebtor", "Debtor"))
            .Add(New DataSchemaRelationshipModel("FK_tblTuitionApplicant_tblInterestSource", "tblTuitionApplicant", "InterestSource", "tblInterestSource", "InterestSource"))
            .Add(New DataSchemaRelationshipModel("FK_tblTuitionApplicant_tblLeaveReason", "tblTuitionApplicant", "LeaveReason", "tblLeaveReason", "LeaveReason"))
            ' tblTuitionApplicant has two form links, AdditionalInformationForm and
            ' HireInformationForm, and both end at tblTortenixForm.TortenixForm.
            .Add(New DataSchemaRelationshipModel("FK_tblTuitionApplicant_tblTortenixForm", "tblTuitionApplicant", "AdditionalInformationForm", "tblTortenixForm", "TortenixForm"))
            .Add(New DataSchemaRelationshipModel("FK_tblTuitionApplicant_tblTortenixForm1", "tblTuitionApplicant", "HireInformationForm", "tblTortenixForm", "TortenixForm"))
            ' ProspectusItem leads to tblProspectusItem, which leads to tblProspectus and then to
            ' tblServiceType. The applicant also points at tblServiceType directly. The two routes
            ' are separate entries, and nothing in this list requires them to agree.
            .Add(New DataSchemaRelationshipModel("FK_tblTuitionApplicant_tblProspectusItem", "tblTuitionApplicant", "ProspectusItem", "tblProspectusItem", "ProspectusItem"))
            .Add(New DataSchemaRelationshipModel("FK_tblTuitionApplicant_tblPupil", "tblTuitionApplicant", "PupilID", "tblPupil", "PupilID"))
            .Add(New DataSchemaRelationshipModel("FK_tblTuitionApplicant_tblRemission", "tblTuitionApplicant", "Remission", "tblRemission", "Remission"))
            .Add(New DataSchemaRelationshipModel("FK_tblTuitionApplicant_tblServiceType", "tblTuitionApplicant", "ServiceType", "tblServiceType", "ServiceType"))
            .Add(New DataSchemaRelationshipModel("FK_tblTuitionApplicant_tblSubject", "tblTuitionApplicant", "Subject", "tblSubject", "Subject"))
            ' tblProspectusItem also has a TeacherID link. An applicant can therefore reach a
            ' teacher directly or through its prospectus item.
            .Add(New DataSchemaRelationshipModel("FK_tblTuitionApplicant_tblTeacher", "tblTuitionApplicant", "TeacherID", "tblTeacher", "TeacherID"))
            ' tblUser.UserID refers to tblContact.ContactID. User columns such as CreatedBy,
            ' AuthorisedBy and ApprovedBy therefore reach a contact in two steps.
            .Add(New DataSchemaRelationshipModel("FK_tblUser_tblContact", "tblUser", "UserID", "tblContact", "ContactID"))
            ' tblUserGroup.UserGroup is the parent of tblUserGroupRight and of tblUserRight.
            ' tblUserRight also points at tblUser, so each of its rows joins a user to a group.
            .Add(New DataSchemaRelationshipModel("FK_tblUserGroupRight_tblUserGroup", "tblUserGroupRight", "UserGroup", "tblUserGroup", "UserGroup"))
            .Add(New DataSchemaRelationshipModel("FK_tblUserRight_tblUser", "tblUserRight", "UserID", "tblUser", "UserID"))
            .Add(New DataSchemaRelationshipModel("FK_tblUserRight_tblUserGroup", "tblUserRight", "UserGroup", "tblUserGroup", "UserGroup"))
            .Add(New DataSchemaRelationshipModel("FK_tblVisionAssignment_tblTeacher", "tblVisionAssignment", "TeacherID", "tblTeacher", "TeacherID"))
            ' tblVisionAssignment has three links to tblTeacher.TeacherID: TeacherID, Moderator
            ' here, and Partner on the next line.
            .Add(New DataSchemaRelationshipModel("FK_tblVisionAssignment_tblTeacher1", "tblVisionAssignment", "Moderator", "tblTeacher", "TeacherID"))
            .Add(New DataSchemaRelationshipModel("FK_tblVisionAssignment_tblTeacher2", "tblVisionAssignment", "Partner", "tblTeacher", "TeacherID"))
            ' tblVisionPeriod is reached only from tblVisionAssignment. Counting the three teacher
            ' links, tblVisionAssignment has five parent entries.
            .Add(New DataSchemaRelationshipModel("FK_tblVisionAssignment_tblVisionPeriod", "tblVisionAssignment", "VisionPeriod", "tblVisionPeriod", "VisionPeriod"))
            ' tblVisionWorkflow is the parent of tblVisionAssignment and of tblVisionWorkflowItem.
            ' tblVisionAssignmentItem points at both tblVisionAssignment and
            ' tblVisionWorkflowItem, so an assignment item reaches tblVisionWorkflow by two paths.
            .Add(New DataSchemaRelationshipModel("FK_tblVisionAssignment_tblVisionWorkflow", "tblVisionAssignment", "VisionWorkflow", "tblVisionWorkflow", "VisionWorkflow"))
            .Add(New DataSchemaRelationshipModel("FK_tblVisionAssignmentItem_tblVisionAssignment", "tblVisionAssignmentItem", "VisionAssignment", "tblVisionAssignment", "VisionAssignment"))
            .Add(New DataSchemaRelationshipModel("FK_tblVisionAssignmentItem_tblVisionWorkflowItem", "tblVisionAssignmentItem", "VisionWorkflowItem", "tblVisionWorkflowItem", "VisionWorkflowItem"))
            ' The observation tables form two parallel trees. One runs tblVisionObservation, then
            ' section, category and question. The other runs from
            ' tblVisionObservationSectionResponse to the category response and then the question
            ' response. Each response table also points at its matching table in the first tree.
            .Add(New DataSchemaRelationshipModel("FK_tblVisionObservationCategory_tblVisionObservationSection", "tblVisionObservationCategory", "VisionObservationSection", "tblVisionObservationSection", "VisionObservationSection"))
            .Add(New DataSchemaRelationshipModel("FK_tblVisionObservationCategoryResponse_tblVisionObservationCategory", "tblVisionObservationCategoryResponse", "VisionObservationCategory", "tblVisionObservationCategory", "VisionObservationCategory"))
            .Add(New DataSchemaRelationshipModel("FK_tblVisionObservationCategoryResponse_tblVisionObservationSectionResponse", "tblVisionObservationCategoryResponse", "VisionObservationSectionResponse", "tblVisionObservationSectionResponse", "VisionObservationSectionResponse"))
            .Add(New DataSchemaRelationshipModel("FK_tblVisionObservationQuestion_tblVisionObservationCategory", "tblVisionObservationQuestion", "VisionObservationCategory", "tblVisionObservationCategory", "VisionObservationCategory"))
            .Add(New DataSchemaRelationshipModel("FK_tblVisionObservationQuestionResponse_tblVisionObservationCategoryResponse", "tblVisionObservationQuestionResponse", "VisionObservationCategoryResponse", "tblVisionObservationCategoryResponse", "VisionObservationCategoryResponse"))
            .Add(New DataSchemaRelationshipModel("FK_tblVisionObservationQuestionResponse_tblVisionObservationQuestion", "tblVisionObservationQuestionResponse", "VisionObservationQuestion", "tblVisionObservationQuestion", "VisionObservationQuestion"))
            .Add(New DataSchemaRelationshipModel("FK_tblVisionObservationSection_tblVisionObservation", "tblVisionObservationSection", "VisionObservation", "tblVisionObservation", "VisionObservation"))
            ' This key ends in "1", but tblVisionObservationSectionResponse has no other link to
            ' tblVisionAssignmentItem. A suffix does not mean a sibling key exists.
            .Add(New DataSchemaRelationshipModel("FK_tblVisionObservationSectionResponse_tblVisionAssignmentItem1", "tblVisionObservationSectionResponse", "VisionAssignmentItem", "tblVisionAssignmentItem", "VisionAssignmentItem"))
            .Add(New DataSchemaRelationshipModel("FK_tblVisionObservationSectionResponse_tblVisionObservationSection", "tblVisionObservationSectionResponse", "VisionObservationSection", "tblVisionObservationSection", "VisionObservationSection"))
            .Add(New DataSchemaRelationshipModel("FK_tblVisionWorkflowItem_tblTortenixForm", "tblVisionWorkflowItem", "TortenixForm", "tblTortenixForm", "TortenixForm"))
            ' A section response reaches tblVisionObservation in two ways. One is through its
            ' section. The other is through VisionAssignmentItem to tblVisionAssignmentItem, then
            ' VisionWorkflowItem to tblVisionWorkflowItem, then this VisionObservation link.
            .Add(New DataSchemaRelationshipModel("FK_tblVisionWorkflowItem_tblVisionObservation", "tblVisionWorkflowItem", "VisionObservation", "tblVisionObservation", "VisionObservation"))
            .Add(New DataSchemaRelationshipModel("FK_tblVisionWorkflowItem_tblVisionWorkflow", "tblVisionWorkflowItem", "VisionWorkflow", "tblVisionWorkflow", "VisionWorkflow"))
            ' This is the last entry added, so it is the final element of the returned list.
            ' tblSchool also points at tblLocalAuthority.
            .Add(New DataSchemaRelationshipModel("FK_tblWard_tblLocalAuthority", "tblWard", "LocalAuthority", "tblLocalAuthority", "LocalAuthority"))
        End With

        ' The caller receives the only reference to this new list and may change it freely. Later
        ' calls build a fresh one.
        Return relationships
    End Function
End Class
