' Walks table relationships outward from one anchor table and gathers, for each table it reaches,
' its columns sorted by name, which of those columns are flagged as foreign keys, and the
' relationship entries that start from it. BuildSchema replaces the LocalDatabase and
' VisitedTables fields, then passes one empty list to GetTable. GetTable reads a table's columns
' through LocalDatabase.GetTableColumns and follows the matching entries from the Relationships
' property by calling itself. It appends the table to the shared list once its children are done.
' Only the anchor's own reply decides success, and a failed child reply only stops its parent's
' loop. GetTable depends on BuildSchema setting both fields first.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

''' <summary>
''' Describes one table and every table reachable from it through the relationship list, returned as
''' a flat list of SchemaTableModel. Run one BuildSchema at a time per instance, because the walk
''' reads the LocalDatabase field, which each call reassigns.
''' </summary>
Public Class SchemaManager
    ''' <summary>
    ''' BuildSchema assigns this at the start of each walk, and every GetTable call in that walk
    ''' reads it, so GetTable expects it to be set first.
    ''' </summary>
    Private LocalDatabase As LocalDatabase
    ''' <summary>
    ''' Names of the tables already reached in the current walk. BuildSchema resets it.
    ''' </summary>
    Private VisitedTables As HashSet(Of String) = New HashSet(Of String)
    ''' <summary>
    ''' The initializer gives each new instance an empty list. A table with no matching entries is
    ''' added with no relationships and no foreign-key flags.
    ''' </summary>
    Private m_Relationships As List(Of SchemaRelationshipModel) = New List(Of SchemaRelationshipModel)
    ''' <summary>
    ''' GetTable reads the list through this property rather than the field, so a Nothing field
    ''' never reaches the Where filter.
    ''' </summary>
    Private ReadOnly Property Relationships As List(Of SchemaRelationshipModel)
        Get
            'For some reason the variable seems to get lost when the constructor is called from a static method, so lets return a new object if needed to avoid errors
            If m_Relationships Is Nothing
                ' The replacement list is empty, so a table looked up after this point gets no
                ' child tables rather than an exception.
                m_Relationships = New List(Of SchemaRelationshipModel)
            End If
            
            ' Every read returns the same list object, not a copy, so any code that changes it
            ' changes what later walks see. GetTable keeps only the entries whose ParentTableName
            ' equals the table being read. A table that appears in the list only as a child
            ' therefore has no children of its own and ends its branch. For example, with entries
            ' A→B and B→C, a walk from C gives just [C], while a walk from A gives [C, B, A].
            Return m_Relationships
        End Get
    End Property

    ''' <summary>
    ''' Returns a fresh list on every call, so changes to one returned list do not carry into the
    ''' next call. Each entry pairs a constraint name with two table names and two column names. The
    ''' two column names often differ (VenueID against ContactID, Booker against ContactID), so code
    ''' joining the tables must use the stored column names rather than assume they match. The same
    ''' two tables can appear in several entries that differ only by column, as with tblPupil and
    ''' tblDisability for Disability1 to Disability8. Each such entry is followed as a separate
    ''' relationship.
    ''' </summary>
    Private Function GetRelationships() As List(Of SchemaRelationshipModel)
        'There is a case for hardcoding the relationships.  Even though they might be stored in the database, this provides a subset of the database schema that can be ontrolled for security.
        Return New List(Of SchemaRelationshipModel) From {
            New SchemaRelationshipModel("FK_ParameterPortal_tblTortenixForm", "tblParameterPortal", "DetailedMedicalForm", "tblTortenixForm", "TortenixForm"),
            New SchemaRelationshipModel("FK_tblAcademicYearTerm_tblAcademicYear", "tblAcademicYearTerm", "AcademicYear", "tblAcademicYear", "AcademicYear"),
            New SchemaRelationshipModel("FK_tblActivity_tblActivityGroup", "tblActivity", "ActivityGroup", "tblActivityGroup", "ActivityGroup"),
            New SchemaRelationshipModel("FK_tblActivity_tblSubject", "tblActivity", "DefaultSubject", "tblSubject", "Subject"),
            New SchemaRelationshipModel("FK_tblActivityGroup_tblActivityGroup", "tblActivityGroup", "ActivityGroup", "tblActivityGroup", "ActivityGroup"),
            New SchemaRelationshipModel("FK_tblActivityPlan_tblActivity", "tblActivityPlan", "Activity", "tblActivity", "Activity"),
            New SchemaRelationshipModel("FK_tblActivityPlan_tblContact", "tblActivityPlan", "VenueID", "tblContact", "ContactID"),
            New SchemaRelationshipModel("FK_tblActivityPlan_tblDebtor", "tblActivityPlan", "Debtor", "tblDebtor", "Debtor"),
            New SchemaRelationshipModel("FK_tblActivityPlan_tblGroup", "tblActivityPlan", "GroupID", "tblGroup", "GroupID"),
            New SchemaRelationshipModel("FK_tblActivityPlan_tblPupil", "tblActivityPlan", "PupilID", "tblPupil", "PupilID"),
            New SchemaRelationshipModel("FK_tblActivityPlan_tblServiceType", "tblActivityPlan", "ServiceType", "tblServiceType", "ServiceType"),
            New SchemaRelationshipModel("FK_tblActivityPlanYear_tblAcademicYear", "tblActivityPlanYear", "AcademicYear", "tblAcademicYear", "AcademicYear"),
            New SchemaRelationshipModel("FK_tblActivityPlanYear_tblActivityPlan", "tblActivityPlanYear", "ActivityPlan", "tblActivityPlan", "ActivityPlan"),
            New SchemaRelationshipModel("FK_tblActivityPlanYear_tblActivityRate", "tblActivityPlanYear", "ActivityRate", "tblActivityRate", "ActivityRate"),
            New SchemaRelationshipModel("FK_tblActivityRateCharge_tblAcademicYear", "tblActivityRateCharge", "AcademicYear", "tblAcademicYear", "AcademicYear"),
            New SchemaRelationshipModel("FK_tblActivityRateCharge_tblActivityRate", "tblActivityRateCharge", "ActivityRate", "tblActivityRate", "ActivityRate"),
            New SchemaRelationshipModel("FK_tblApplication_tblPaymentSchedule", "tblApplication", "PaymentSchedule", "tblPaymentSchedule", "PaymentSchedule"),
            New SchemaRelationshipModel("FK_tblApplication_tblCardTransaction", "tblApplication", "CardTransaction", "tblCardTransaction", "CardTransaction"),
            New SchemaRelationshipModel("FK_tblApplication_tblDLInvoice", "tblApplication", "InvoiceTransID", "tblDLInvoice", "TransID"),
            New SchemaRelationshipModel("FK_tblApplication_tblInterestSource", "tblApplication", "InterestSource", "tblInterestSource", "InterestSource"),
            New SchemaRelationshipModel("FK_tblApplicationAuditionItem_tblApplicationLine", "tblApplicationAuditionItem", "ApplicationLine", "tblApplicationLine", "ApplicationLine"),
            New SchemaRelationshipModel("FK_tblApplicationAuditionItem_tblExamBoard", "tblApplicationAuditionItem", "ExamBoard", "tblExamBoard", "ExamBoard"),
            New SchemaRelationshipModel("FK_tblApplicationAuditionItem_tblExamBoardGrade", "tblApplicationAuditionItem", "ExamBoardGrade", "tblExamBoardGrade", "ExamBoardGrade"),
            New SchemaRelationshipModel("FK_tblApplicationAuditionItem_tblExamBoardGrade2", "tblApplicationAuditionItem", "ExamBoardGradeCurrentEstimate", "tblExamBoardGrade", "ExamBoardGrade"),
            New SchemaRelationshipModel("FK_tblApplicationAuditionItem_tblGenre", "tblApplicationAuditionItem", "Genre", "tblGenre", "Genre"),
            New SchemaRelationshipModel("FK_tblApplicationAuditionItem_tblLearningDuration", "tblApplicationAuditionItem", "LearningDuration", "tblLearningDuration", "LearningDuration"),
            New SchemaRelationshipModel("FK_tblApplicationAuditionItem_tblSubject", "tblApplicationAuditionItem", "Subject", "tblSubject", "Subject"),
            New SchemaRelationshipModel("FK_tblApplicationContactConsent_tblApplication", "tblApplicationContactConsent", "ApplicationID", "tblApplication", "ApplicationID"),
            New SchemaRelationshipModel("FK_tblApplicationContactConsent_tblConsentQuestion", "tblApplicationContactConsent", "ConsentQuestion", "tblConsentQuestion", "ConsentQuestion"),
            New SchemaRelationshipModel("FK_tblApplicationEvidence_tblApplicationLine", "tblApplicationEvidence", "ApplicationLine", "tblApplicationLine", "ApplicationLine"),
            New SchemaRelationshipModel("FK_tblApplicationLine_tblApplication", "tblApplicationLine", "ApplicationID", "tblApplication", "ApplicationID"),
            New SchemaRelationshipModel("FK_tblApplicationLine_tblBursary", "tblApplicationLine", "Bursary1", "tblBursary", "Bursary"),
            New SchemaRelationshipModel("FK_tblApplicationLine_tblBursary1", "tblApplicationLine", "Bursary2", "tblBursary", "Bursary"),
            New SchemaRelationshipModel("FK_tblApplicationLine_tblContact", "tblApplicationLine", "Contact1ID", "tblContact", "ContactID"),
            New SchemaRelationshipModel("FK_tblApplicationLine_tblContact1", "tblApplicationLine", "Contact2ID", "tblContact", "ContactID"),
            New SchemaRelationshipModel("FK_tblApplicationLine_tblContact2", "tblApplicationLine", "VenueContactID", "tblContact", "ContactID"),
            New SchemaRelationshipModel("FK_tblApplicationLine_tblDLInvoiceLine", "tblApplicationLine", "InvoiceLineTransID", "tblDLInvoiceLine", "TransLineID"),
            New SchemaRelationshipModel("FK_tblApplicationLine_tblExamBoardCentre", "tblApplicationLine", "ExamCentre", "tblExamBoardCentre", "ExamBoardCentre"),
            New SchemaRelationshipModel("FK_tblApplicationLine_tblExamBoardGrade", "tblApplicationLine", "ExamBoardGrade", "tblExamBoardGrade", "ExamBoardGrade"),
            New SchemaRelationshipModel("FK_tblApplicationLine_tblTortenixForm", "tblApplicationLine", "AdditionalInformationForm", "tblTortenixForm", "TortenixForm"),
            New SchemaRelationshipModel("FK_tblApplicationLine_tblTortenixForm1", "tblApplicationLine", "HireInformationForm", "tblTortenixForm", "TortenixForm"),
            New SchemaRelationshipModel("FK_tblApplicationLine_tblTortenixForm2", "tblApplicationLine", "MedicalInformationForm", "tblTortenixForm", "TortenixForm"),
            New SchemaRelationshipModel("FK_tblApplicationLine_tblPupil", "tblApplicationLine", "PupilID", "tblPupil", "PupilID"),
            New SchemaRelationshipModel("FK_tblApplicationLine_tblServiceType", "tblApplicationLine", "ServiceType", "tblServiceType", "ServiceType"),
            New SchemaRelationshipModel("FK_tblApplicationLine_tblSubject", "tblApplicationLine", "Subject", "tblSubject", "Subject"),
            New SchemaRelationshipModel("FK_tblApplicationLine_tblVATCode", "tblApplicationLine", "VATCode", "tblVATCode", "VATCode"),
            New SchemaRelationshipModel("FK_tblApplicationLineEventExtra_tblApplicationLine", "tblApplicationLineEventExtra", "ApplicationLine", "tblApplicationLine", "ApplicationLine"),
            New SchemaRelationshipModel("FK_tblApplicationLineEventExtra_tblEventExtra", "tblApplicationLineEventExtra", "EventExtra", "tblEventExtra", "EventExtra"),
            New SchemaRelationshipModel("FK_tblAudition_tblActivityLevel", "tblAudition", "ActivityLevel", "tblActivityLevel", "ActivityLevel"),
            New SchemaRelationshipModel("FK_tblAudition_tblActivitySection", "tblAudition", "ActivitySection", "tblActivitySection", "ActivitySection"),
            New SchemaRelationshipModel("FK_tblAudition_tblLedgerCode", "tblAudition", "LedgerCode", "tblLedgerCode", "LedgerCode"),
            New SchemaRelationshipModel("FK_tblAudition_tblTortenixForm", "tblAudition", "AdditionalInformationForm", "tblTortenixForm", "TortenixForm"),
            New SchemaRelationshipModel("FK_tblAudition_tblTortenixForm1", "tblAudition", "AuditionResultForm", "tblTortenixForm", "TortenixForm"),
            New SchemaRelationshipModel("FK_tblAudition_tblServiceType", "tblAudition", "ServiceType", "tblServiceType", "ServiceType"),
            New SchemaRelationshipModel("FK_tblAudition_tblVATCode", "tblAudition", "VATCode", "tblVATCode", "VATCode"),
            New SchemaRelationshipModel("FK_tblAuditionApplicant_tblAudition", "tblAuditionApplicant", "Audition", "tblAudition", "Audition"),
            New SchemaRelationshipModel("FK_tblAuditionApplicant_tblBursary", "tblAuditionApplicant", "Bursary1", "tblBursary", "Bursary"),
            New SchemaRelationshipModel("FK_tblAuditionApplicant_tblBursary1", "tblAuditionApplicant", "Bursary2", "tblBursary", "Bursary"),
            New SchemaRelationshipModel("FK_tblAuditionApplicant_tblContact", "tblAuditionApplicant", "Booker", "tblContact", "ContactID"),
            New SchemaRelationshipModel("FK_tblAuditionApplicant_tblDebtor", "tblAuditionApplicant", "Debtor", "tblDebtor", "Debtor"),
            New SchemaRelationshipModel("FK_tblAuditionApplicant_tblDiscountCode", "tblAuditionApplicant", "DiscountCodeID", "tblDiscountCode", "DiscountCodeID"),
            New SchemaRelationshipModel("FK_tblAuditionApplicant_tblDLInvoice", "tblAuditionApplicant", "InvoiceTransID", "tblDLInvoice", "TransID"),
            New SchemaRelationshipModel("FK_tblAuditionApplicant_tblInterestSource", "tblAuditionApplicant", "InterestSource", "tblInterestSource", "InterestSource"),
            New SchemaRelationshipModel("FK_tblAuditionApplicant_tblLeaveReason", "tblAuditionApplicant", "LeaveReason", "tblLeaveReason", "LeaveReason"),
            New SchemaRelationshipModel("FK_tblAuditionApplicant_tblTortenixForm", "tblAuditionApplicant", "AdditionalInformationForm", "tblTortenixForm", "TortenixForm"),
            New SchemaRelationshipModel("FK_tblAuditionApplicant_tblPupil", "tblAuditionApplicant", "PupilID", "tblPupil", "PupilID"),
            New SchemaRelationshipModel("FK_tblAuditionApplicant_tblVATCode", "tblAuditionApplicant", "VATCode", "tblVATCode", "VATCode"),
            New SchemaRelationshipModel("FK_tblAuditionApplicantItem_tblAuditionApplicant", "tblAuditionApplicantItem", "AuditionApplicant", "tblAuditionApplicant", "AuditionApplicant"),
            New SchemaRelationshipModel("FK_tblAuditionApplicantItem_tblAuditionItem", "tblAuditionApplicantItem", "AuditionItem", "tblAuditionItem", "AuditionItem"),
            New SchemaRelationshipModel("FK_tblAuditionApplicantItem_tblExamBoard", "tblAuditionApplicantItem", "ExamBoard", "tblExamBoard", "ExamBoard"),
            New SchemaRelationshipModel("FK_tblAuditionApplicantItem_tblExamBoardGrade", "tblAuditionApplicantItem", "ExamBoardGrade", "tblExamBoardGrade", "ExamBoardGrade"),
            New SchemaRelationshipModel("FK_tblAuditionApplicantItem_tblExamBoardGrade1", "tblAuditionApplicantItem", "ExamBoardGradeCurrentEstimate", "tblExamBoardGrade", "ExamBoardGrade"),
            New SchemaRelationshipModel("FK_tblAuditionApplicantItem_tblGenre", "tblAuditionApplicantItem", "Genre", "tblGenre", "Genre"),
            New SchemaRelationshipModel("FK_tblAuditionApplicantItem_tblLearningDuration", "tblAuditionApplicantItem", "LearningDuration", "tblLearningDuration", "LearningDuration"),
            New SchemaRelationshipModel("FK_tblAuditionApplicantItem_tblSubject", "tblAuditionApplicantItem", "Subject", "tblSubject", "Subject"),
            New SchemaRelationshipModel("FK_tblAuditionApplicantItemTimeSlot_tblAuditionApplicantItem", "tblAuditionApplicantItemTimeSlot", "AuditionApplicantItem", "tblAuditionApplicantItem", "AuditionApplicantItem"),
            New SchemaRelationshipModel("FK_tblAuditionApplicantItemTimeSlot_tblAuditionApplicantItemTimeSlot", "tblAuditionApplicantItemTimeSlot", "AuditionItemTimeSlot", "tblAuditionItemTimeSlot", "AuditionItemTimeSlot"),
            New SchemaRelationshipModel("FK_tblAuditionEvidence_tblAuditionApplicant", "tblAuditionEvidence", "AuditionApplicant", "tblAuditionApplicant", "AuditionApplicant"),
            New SchemaRelationshipModel("FK_tblAuditionExamBoard_tblAudition", "tblAuditionExamBoard", "Audition", "tblAudition", "Audition"),
            New SchemaRelationshipModel("FK_tblAuditionExamBoard_tblExamBoard", "tblAuditionExamBoard", "ExamBoard", "tblExamBoard", "ExamBoard"),
            New SchemaRelationshipModel("FK_tblAuditionGenre_tblAudition", "tblAuditionGenre", "Audition", "tblAudition", "Audition"),
            New SchemaRelationshipModel("FK_tblAuditionGenre_tblGenre", "tblAuditionGenre", "Genre", "tblGenre", "Genre"),
            New SchemaRelationshipModel("FK_tblAuditionItem_tblAudition", "tblAuditionItem", "Audition", "tblAudition", "Audition"),
            New SchemaRelationshipModel("FK_tblAuditionItemTimeSlot_tblAuditionItem", "tblAuditionItemTimeSlot", "AuditionItem", "tblAuditionItem", "AuditionItem"),
            New SchemaRelationshipModel("FK_tblAuditionSubject_tblAudition", "tblAuditionSubject", "Audition", "tblAudition", "Audition"),
            New SchemaRelationshipModel("FK_tblAuditionSubject_tblSubject", "tblAuditionSubject", "Subject", "tblSubject", "Subject"),
            New SchemaRelationshipModel("FK_tblBooker_tblContact", "tblBooker", "Booker", "tblContact", "ContactID"),
            New SchemaRelationshipModel("FK_tblCampaignStage_tblCampaign", "tblCampaignStage", "Campaign", "tblCampaign", "Campaign"),
            New SchemaRelationshipModel("FK_tblPaymentSchedule_tblDebtor", "tblPaymentSchedule", "Debtor", "tblDebtor", "Debtor"),
            New SchemaRelationshipModel("FK_tblPaymentSchedule_tblDLInvoice", "tblPaymentSchedule", "InvoiceTransID", "tblDLInvoice", "TransID"),
            New SchemaRelationshipModel("FK_tblPaymentScheduleLine_tblPaymentSchedule", "tblPaymentScheduleLine", "PaymentSchedule", "tblPaymentSchedule", "PaymentSchedule"),
            New SchemaRelationshipModel("FK_tblPaymentScheduleLine_tblCardTransaction", "tblPaymentScheduleLine", "CardTransaction1", "tblCardTransaction", "CardTransaction"),
            New SchemaRelationshipModel("FK_tblPaymentScheduleLine_tblCardTransaction1", "tblPaymentScheduleLine", "CardTransaction2", "tblCardTransaction", "CardTransaction"),
            New SchemaRelationshipModel("FK_tblPaymentScheduleLine_tblCardTransaction2", "tblPaymentScheduleLine", "CardTransaction3", "tblCardTransaction", "CardTransaction"),
            New SchemaRelationshipModel("FK_tblPaymentScheduleLine_tblCardTransaction3", "tblPaymentScheduleLine", "CardTransaction4", "tblCardTransaction", "CardTransaction"),
            New SchemaRelationshipModel("FK_tblPaymentScheduleLine_tblCardTransaction4", "tblPaymentScheduleLine", "CardTransactionManual", "tblCardTransaction", "CardTransaction"),
            New SchemaRelationshipModel("FK_tblPaymentScheduleLine_tblContactActivity", "tblPaymentScheduleLine", "CardTransactionSuccessEmail", "tblContactActivityItem", "ContactActivityItem"),
            New SchemaRelationshipModel("FK_tblPaymentScheduleLine_tblContactActivityItem", "tblPaymentScheduleLine", "CardTransactionNoticeEmail", "tblContactActivityItem", "ContactActivityItem"),
            New SchemaRelationshipModel("FK_tblPaymentScheduleLine_tblContactActivityItem1", "tblPaymentScheduleLine", "CardTransaction1FailedEmail", "tblContactActivityItem", "ContactActivityItem"),
            New SchemaRelationshipModel("FK_tblPaymentScheduleLine_tblContactActivityItem2", "tblPaymentScheduleLine", "CardTransaction2FailedEmail", "tblContactActivityItem", "ContactActivityItem"),
            New SchemaRelationshipModel("FK_tblPaymentScheduleLine_tblContactActivityItem3", "tblPaymentScheduleLine", "CardTransaction3FailedEmail", "tblContactActivityItem", "ContactActivityItem"),
            New SchemaRelationshipModel("FK_tblPaymentScheduleLine_tblContactActivityItem4", "tblPaymentScheduleLine", "CardTransaction4FailedEmail", "tblContactActivityItem", "ContactActivityItem"),
            New SchemaRelationshipModel("FK_tblCardTransaction_tblCardTransaction", "tblCardTransaction", "ParentCardTransaction", "tblCardTransaction", "CardTransaction"),
            New SchemaRelationshipModel("FK_tblCardTransaction_tblDebtor", "tblCardTransaction", "Debtor", "tblDebtor", "Debtor"),
            New SchemaRelationshipModel("FK_tblCardTransaction_tblDLInvoice", "tblCardTransaction", "InvoiceTransID", "tblDLInvoice", "TransID"),
            New SchemaRelationshipModel("FK_tblCentre_tblArea", "tblCentre", "Area", "tblArea", "Area"),
            New SchemaRelationshipModel("FK_tblCentre_tblContact", "tblCentre", "CentreID", "tblContact", "ContactID"),
            New SchemaRelationshipModel("FK_tblCentre_tblContact1", "tblCentre", "Manager", "tblTeacher", "TeacherID"),
            New SchemaRelationshipModel("FK_tblConfiguration_tblLanguage", "tblConfiguration", "Language", "tblLanguage", "Language"),
            New SchemaRelationshipModel("FK_tblContact_tblBusinessType", "tblContact", "BusinessType", "tblBusinessType", "BusinessType"),
            New SchemaRelationshipModel("FK_tblContactActivity_tblCampaign", "tblContactActivity", "CampaignStage", "tblCampaignStage", "CampaignStage"),
            New SchemaRelationshipModel("FK_tblContactActivity_tblUser", "tblContactActivity", "UserID", "tblUser", "UserID"),
            New SchemaRelationshipModel("FK_tblContactActivityAttachment_tblContactActivity", "tblContactActivityAttachment", "ContactActivity", "tblContactActivity", "ContactActivity"),
            New SchemaRelationshipModel("FK_tblContactActivityEvent_tblContactActivityItem", "tblContactActivityEvent", "ContactActivityItem", "tblContactActivityItem", "ContactActivityItem"),
            New SchemaRelationshipModel("FK_tblContactActivityItem_tblContact", "tblContactActivityItem", "Recipient", "tblContact", "ContactID"),
            New SchemaRelationshipModel("FK_tblContactActivityItem_tblContact1", "tblContactActivityItem", "ContactID", "tblContact", "ContactID"),
            New SchemaRelationshipModel("FK_tblContactActivityItem_tblContactActivity", "tblContactActivityItem", "ContactActivity", "tblContactActivity", "ContactActivity"),
            New SchemaRelationshipModel("FK_tblContactAssociation_tblContact", "tblContactAssociation", "ChildContactID", "tblContact", "ContactID"),
            New SchemaRelationshipModel("FK_tblContactAssociation_tblJobRole", "tblContactAssociation", "JobRole", "tblJobRole", "JobRole"),
            New SchemaRelationshipModel("FK_tblContactAssociation_tblParentContactID", "tblContactAssociation", "ContactID", "tblContact", "ContactID"),
            New SchemaRelationshipModel("FK_tblContactAssociation_tblPersona", "tblContactAssociation", "Persona", "tblPersona", "Persona"),
            New SchemaRelationshipModel("FK_tblContactConsent_tblContact", "tblContactConsent", "ContactID", "tblContact", "ContactID"),
            New SchemaRelationshipModel("FK_tblContactConsent_tblContactConsent", "tblContactConsent", "ConsentQuestion", "tblConsentQuestion", "ConsentQuestion"),
            New SchemaRelationshipModel("FK_tblCustomer_tblContact", "tblCustomer", "CustomerID", "tblContact", "ContactID"),
            New SchemaRelationshipModel("FK_tblCustomerAssociation_tblCustomer", "tblCustomerAssociation", "CustomerID", "tblCustomer", "CustomerID"),
            New SchemaRelationshipModel("FK_tblDashboardItem_tblQuery", "tblDashboardItem", "QueryID", "tblQuery", "QueryID"),
            New SchemaRelationshipModel("FK_tblDashboardPart_tblDashboardItem", "tblDashboardPart", "DashboardItem", "tblDashboardItem", "DashboardItem"),
            New SchemaRelationshipModel("FK_tblDashboardPart_tblQueryPredicate", "tblDashboardPart", "QueryPredicateID", "tblQueryPredicate", "QueryPredicateID"),
            New SchemaRelationshipModel("FK_tblDashboardPart_tblUser", "tblDashboardPart", "UserID", "tblUser", "UserID"),
            New SchemaRelationshipModel("FK_tblDataPoint_tblCampaign", "tblDataPoint", "Campaign", "tblCampaign", "Campaign"),
            New SchemaRelationshipModel("FK_tblDataPointEvent_tblContact", "tblDataPointEvent", "ContactID", "tblContact", "ContactID"),
            New SchemaRelationshipModel("FK_tblDataPointEvent_tblDataPoint", "tblDataPointEvent", "DataPoint", "tblDataPoint", "DataPoint"),
            New SchemaRelationshipModel("FK_tblDebtor_tblContact", "tblDebtor", "Debtor", "tblContact", "ContactID"),
            New SchemaRelationshipModel("FK_tblDebtor_tblRemission", "tblDebtor", "Remission", "tblRemission", "Remission"),
            New SchemaRelationshipModel("FK_tblDiary_tblActivityPlanYear", "tblDiary", "ActivityPlanYear", "tblActivityPlanYear", "ActivityPlanYear"),
            New SchemaRelationshipModel("FK_tblDiary_tblAssessment", "tblDiary", "Assessment", "tblAssessment", "Assessment"),
            New SchemaRelationshipModel("FK_tblDiary_tblContact", "tblDiary", "Owner", "tblContact", "ContactID"),
            New SchemaRelationshipModel("FK_tblDiary_tblRegisterKey", "tblDiary", "RegisterKey", "tblRegisterKey", "RegisterKey"),
            New SchemaRelationshipModel("FK_tblDiary_tblTaskResult", "tblDiary", "TaskResult", "tblTaskResult", "TaskResult"),
            New SchemaRelationshipModel("FK_tblDiary_tblVenueRoom", "tblDiary", "VenueRoom", "tblVenueRoom", "VenueRoom"),
            New SchemaRelationshipModel("FK_tblDiscountCode_tblActivityLevel", "tblDiscountCode", "ActivityLevel", "tblActivityLevel", "ActivityLevel"),
            New SchemaRelationshipModel("FK_tblDiscountCode_tblActivitySection", "tblDiscountCode", "ActivitySection", "tblActivitySection", "ActivitySection"),
            New SchemaRelationshipModel("FK_tblDiscountCode_tblAudition", "tblDiscountCode", "Audition", "tblAudition", "Audition"),
            New SchemaRelationshipModel("FK_tblDiscountCode_tblEvent", "tblDiscountCode", "EventID", "tblEvent", "EventID"),
            New SchemaRelationshipModel("FK_tblDiscountCode_tblExamSession", "tblDiscountCode", "ExamSession", "tblExamSession", "ExamSession"),
            New SchemaRelationshipModel("FK_tblDiscountCode_tblServiceType", "tblDiscountCode", "ServiceType", "tblServiceType", "ServiceType"),
            New SchemaRelationshipModel("FK_tblDLInvoice_tblAcademicYear", "tblDLInvoice", "AcademicYear", "tblAcademicYear", "AcademicYear"),
            New SchemaRelationshipModel("FK_tblDLInvoice_tblDebtor", "tblDLInvoice", "Debtor", "tblDebtor", "Debtor"),
            New SchemaRelationshipModel("FK_tblDLInvoiceLine_tblActivityRate", "tblDLInvoiceLine", "ActivityRate", "tblActivityRate", "ActivityRate"),
            New SchemaRelationshipModel("FK_tblDLInvoiceLine_tblBursary", "tblDLInvoiceLine", "Bursary1", "tblBursary", "Bursary"),
            New SchemaRelationshipModel("FK_tblDLInvoiceLine_tblBursary1", "tblDLInvoiceLine", "Bursary2", "tblBursary", "Bursary"),
            New SchemaRelationshipModel("FK_tblDLInvoiceLine_tblDiscountCode", "tblDLInvoiceLine", "DiscountCodeID", "tblDiscountCode", "DiscountCodeID"),
            New SchemaRelationshipModel("FK_tblDLInvoiceLine_tblDLInvoice", "tblDLInvoiceLine", "TransID", "tblDLInvoice", "TransID"),
            New SchemaRelationshipModel("FK_tblDLInvoiceLine_tblDLInvoiceLine", "tblDLInvoiceLine", "SubsidyTransLineID", "tblDLInvoiceLine", "TransLineID"),
            New SchemaRelationshipModel("FK_tblDLInvoiceLine_tblDLInvoiceLine1", "tblDLInvoiceLine", "TransLineID", "tblDLInvoiceLine", "TransLineID"),
            New SchemaRelationshipModel("FK_tblDLInvoiceLine_tblLedgerCode", "tblDLInvoiceLine", "LedgerCode", "tblLedgerCode", "LedgerCode"),
            New SchemaRelationshipModel("FK_tblDLInvoiceLine_tblPupil", "tblDLInvoiceLine", "PupilID", "tblPupil", "PupilID"),
            New SchemaRelationshipModel("FK_tblDLInvoiceLine_tblRemission", "tblDLInvoiceLine", "Remission", "tblRemission", "Remission"),
            New SchemaRelationshipModel("FK_tblDLInvoiceLine_tblRemission1", "tblDLInvoiceLine", "PayerRemission", "tblRemission", "Remission"),
            New SchemaRelationshipModel("FK_tblDLInvoiceLine_tblServiceType", "tblDLInvoiceLine", "ServiceType", "tblServiceType", "ServiceType"),
            New SchemaRelationshipModel("FK_tblDLInvoiceLine_tblUser", "tblDLInvoiceLine", "CreatedBy", "tblUser", "UserID"),
            New SchemaRelationshipModel("FK_tblDLInvoiceLine_tblUser1", "tblDLInvoiceLine", "AuthorisedBy", "tblUser", "UserID"),
            New SchemaRelationshipModel("FK_tblDLInvoiceLine_tblVATCode", "tblDLInvoiceLine", "VATCode", "tblVATCode", "VATCode"),
            New SchemaRelationshipModel("FK_tblDLReceipt_tblCardTransaction", "tblDLReceipt", "CardTransaction", "tblCardTransaction", "CardTransaction"),
            New SchemaRelationshipModel("FK_tblDLReceipt_tblDebtor", "tblDLReceipt", "Debtor", "tblDebtor", "Debtor"),
            New SchemaRelationshipModel("FK_tblDLReceipt_tblDLInvoice", "tblDLReceipt", "InvoiceTransID", "tblDLInvoice", "TransID"),
            New SchemaRelationshipModel("FK_tblDLRefund_tblDebtor", "tblDLRefund", "Debtor", "tblDebtor", "Debtor"),
            New SchemaRelationshipModel("FK_tblDLRefund_tblDLInvoice", "tblDLRefund", "InvoiceTransID", "tblDLInvoice", "TransID"),
            New SchemaRelationshipModel("FK_tblDLRefund_tblUser", "tblDLRefund", "AuthorisedBy", "tblUser", "UserID"),
            New SchemaRelationshipModel("FK_tblDLRefund_tblUser1", "tblDLRefund", "CreatedBy", "tblUser", "UserID"),
            New SchemaRelationshipModel("FK_tblDLRefundLine_tblCardTransaction", "tblDLRefundLine", "CardTransaction", "tblCardTransaction", "CardTransaction"),
            New SchemaRelationshipModel("FK_tblDLRefundLine_tblDLRefund", "tblDLRefundLine", "TransID", "tblDLRefund", "TransID"),
            New SchemaRelationshipModel("FK_tblDocumentTemplateVersion_tblDocumentTemplate", "tblDocumentTemplateVersion", "DocumentTemplate", "tblDocumentTemplate", "DocumentTemplate"),
            New SchemaRelationshipModel("FK_tblErrorLog_tblErrorLog", "tblErrorLog", "ErrorLog", "tblErrorLog", "ErrorLog"),
            New SchemaRelationshipModel("FK_tblErrorLog_tblUser", "tblErrorLog", "UserID", "tblUser", "UserID"),
            New SchemaRelationshipModel("FK_tblEvent_tblActivityCancelReason", "tblEvent", "ActivityCancelReason", "tblActivityCancelReason", "ActivityCancelReason"),
            New SchemaRelationshipModel("FK_tblEvent_tblActivityLevel", "tblEvent", "ActivityLevel", "tblActivityLevel", "ActivityLevel"),
            New SchemaRelationshipModel("FK_tblEvent_tblActivitySection", "tblEvent", "ActivitySection", "tblActivitySection", "ActivitySection"),
            New SchemaRelationshipModel("FK_tblEvent_tblCentre", "tblEvent", "CentreID", "tblCentre", "CentreID"),
            New SchemaRelationshipModel("FK_tblEvent_tblLedgerCode", "tblEvent", "LedgerCode", "tblLedgerCode", "LedgerCode"),
            New SchemaRelationshipModel("FK_tblEvent_tblTortenixForm", "tblEvent", "AdditionalInformationForm", "tblTortenixForm", "TortenixForm"),
            New SchemaRelationshipModel("FK_tblEvent_tblServiceType", "tblEvent", "ServiceType", "tblServiceType", "ServiceType"),
            New SchemaRelationshipModel("FK_tblEvent_tblTeacher", "tblEvent", "PrimaryTeacherID", "tblTeacher", "TeacherID"),
            New SchemaRelationshipModel("FK_tblEvent_tblUser", "tblEvent", "CreatedBy", "tblUser", "UserID"),
            New SchemaRelationshipModel("FK_tblEvent_tblUser1", "tblEvent", "ApprovedBy", "tblUser", "UserID"),
            New SchemaRelationshipModel("FK_tblEvent_tblVATCode", "tblEvent", "VATCode", "tblVATCode", "VATCode"),
            New SchemaRelationshipModel("FK_tblEventCategoryRelationship_tblActivityCategory", "tblEventCategoryRelationship", "ActivityCategory", "tblActivityCategory", "ActivityCategory"),
            New SchemaRelationshipModel("FK_tblEventCategoryRelationship_tblEvent", "tblEventCategoryRelationship", "EventID", "tblEvent", "EventID"),
            New SchemaRelationshipModel("FK_tblEventDelegate_tblBursary", "tblEventDelegate", "Bursary1", "tblBursary", "Bursary"),
            New SchemaRelationshipModel("FK_tblEventDelegate_tblBursary1", "tblEventDelegate", "Bursary2", "tblBursary", "Bursary"),
            New SchemaRelationshipModel("FK_tblEventDelegate_tblContact", "tblEventDelegate", "Booker", "tblContact", "ContactID"),
            New SchemaRelationshipModel("FK_tblEventDelegate_tblDebtor", "tblEventDelegate", "Debtor", "tblDebtor", "Debtor"),
            New SchemaRelationshipModel("FK_tblEventDelegate_tblDiscountCode", "tblEventDelegate", "DiscountCodeID", "tblDiscountCode", "DiscountCodeID"),
            New SchemaRelationshipModel("FK_tblEventDelegate_tblDLInvoice", "tblEventDelegate", "InvoiceTransID", "tblDLInvoice", "TransID"),
            New SchemaRelationshipModel("FK_tblEventDelegate_tblDLInvoice1", "tblEventDelegate", "DepositInvoiceTransID", "tblDLInvoice", "TransID"),
            New SchemaRelationshipModel("FK_tblEventDelegate_tblEvent", "tblEventDelegate", "EventID", "tblEvent", "EventID"),
            New SchemaRelationshipModel("FK_tblEventDelegate_tblInterestSource", "tblEventDelegate", "InterestSource", "tblInterestSource", "InterestSource"),
            New SchemaRelationshipModel("FK_tblEventDelegate_tblLeaveReason", "tblEventDelegate", "LeaveReason", "tblLeaveReason", "LeaveReason"),
            New SchemaRelationshipModel("FK_tblEventDelegate_tblTortenixForm", "tblEventDelegate", "AdditionalInformationForm", "tblTortenixForm", "TortenixForm"),
            New SchemaRelationshipModel("FK_tblEventDelegate_tblPupil", "tblEventDelegate", "PupilID", "tblPupil", "PupilID"),
            New SchemaRelationshipModel("FK_tblEventDelegate_tblVATCode", "tblEventDelegate", "VATCode", "tblVATCode", "VATCode"),
            New SchemaRelationshipModel("FK_tblEventDelegateExtra_tblEventDelegate", "tblEventDelegateExtra", "EventDelegate", "tblEventDelegate", "EventDelegate"),
            New SchemaRelationshipModel("FK_tblEventDelegateExtra_tblEventExtra", "tblEventDelegateExtra", "EventExtra", "tblEventExtra", "EventExtra"),
            New SchemaRelationshipModel("FK_tblEventDelegateExtra_tblVATCode", "tblEventDelegateExtra", "VATCode", "tblVATCode", "VATCode"),
            New SchemaRelationshipModel("FK_tblEventEvidence_tblEventDelegate", "tblEventEvidence", "EventDelegate", "tblEventDelegate", "EventDelegate"),
            New SchemaRelationshipModel("FK_tblEventExtra_tblEvent", "tblEventExtra", "EventID", "tblEvent", "EventID"),
            New SchemaRelationshipModel("FK_tblEventExtra_tblLedgerCode", "tblEventExtra", "LedgerCode", "tblLedgerCode", "LedgerCode"),
            New SchemaRelationshipModel("FK_tblEventExtra_tblVATCode", "tblEventExtra", "VATCode", "tblVATCode", "VATCode"),
            New SchemaRelationshipModel("FK_tblEventPayment_tblPaymentSchedule", "tblEventPayment", "PaymentSchedule", "tblPaymentSchedule", "PaymentSchedule"),
            New SchemaRelationshipModel("FK_tblEventPayment_tblCardTransaction", "tblEventPayment", "CardTransaction", "tblCardTransaction", "CardTransaction"),
            New SchemaRelationshipModel("FK_tblEventPayment_tblDLInvoice", "tblEventPayment", "InvoiceTransID", "tblDLInvoice", "TransID"),
            New SchemaRelationshipModel("FK_tblEventPayment_tblEventDelegate", "tblEventPayment", "EventDelegate", "tblEventDelegate", "EventDelegate"),
            New SchemaRelationshipModel("FK_tblExamBoardCentre_tblExamBoard", "tblExamBoardCentre", "ExamBoard", "tblExamBoard", "ExamBoard"),
            New SchemaRelationshipModel("FK_tblExamBoardGrade_tblExamBoard", "tblExamBoardGrade", "ExamBoard", "tblExamBoard", "ExamBoard"),
            New SchemaRelationshipModel("FK_tblExamBoardSubject_tblExamBoard", "tblExamBoardSubject", "ExamBoard", "tblExamBoard", "ExamBoard"),
            New SchemaRelationshipModel("FK_tblExamBoardSubject_tblSubject", "tblExamBoardSubject", "Subject", "tblSubject", "Subject"),
            New SchemaRelationshipModel("FK_tblExamSession_tblActivityLevel", "tblExamSession", "ActivityLevel", "tblActivityLevel", "ActivityLevel"),
            New SchemaRelationshipModel("FK_tblExamSession_tblActivitySection", "tblExamSession", "ActivitySection", "tblActivitySection", "ActivitySection"),
            New SchemaRelationshipModel("FK_tblExamSession_tblExamBoard", "tblExamSession", "ExamBoard", "tblExamBoard", "ExamBoard"),
            New SchemaRelationshipModel("FK_tblExamSession_tblExamSession", "tblExamSession", "ExamSession", "tblExamSession", "ExamSession"),
            New SchemaRelationshipModel("FK_tblExamSession_tblLedgerCode", "tblExamSession", "LedgerCode", "tblLedgerCode", "LedgerCode"),
            New SchemaRelationshipModel("FK_tblExamSession_tblTortenixForm", "tblExamSession", "AdditionalInformationForm", "tblTortenixForm", "TortenixForm"),
            New SchemaRelationshipModel("FK_tblExamSession_tblServiceType", "tblExamSession", "ServiceType", "tblServiceType", "ServiceType"),
            New SchemaRelationshipModel("FK_tblExamSession_tblVATCode", "tblExamSession", "VATCode", "tblVATCode", "VATCode"),
            New SchemaRelationshipModel("FK_tblExamSessionApplicant_tblBursary", "tblExamSessionApplicant", "Bursary1", "tblBursary", "Bursary"),
            New SchemaRelationshipModel("FK_tblExamSessionApplicant_tblBursary1", "tblExamSessionApplicant", "Bursary2", "tblBursary", "Bursary"),
            New SchemaRelationshipModel("FK_tblExamSessionApplicant_tblContact", "tblExamSessionApplicant", "Booker", "tblContact", "ContactID"),
            New SchemaRelationshipModel("FK_tblExamSessionApplicant_tblDebtor", "tblExamSessionApplicant", "Debtor", "tblDebtor", "Debtor"),
            New SchemaRelationshipModel("FK_tblExamSessionApplicant_tblDiscountCode", "tblExamSessionApplicant", "DiscountCodeID", "tblDiscountCode", "DiscountCodeID"),
            New SchemaRelationshipModel("FK_tblExamSessionApplicant_tblDLInvoice", "tblExamSessionApplicant", "InvoiceTransID", "tblDLInvoice", "TransID"),
            New SchemaRelationshipModel("FK_tblExamSessionApplicant_tblExamBoardCentre", "tblExamSessionApplicant", "ExamCentre", "tblExamBoardCentre", "ExamBoardCentre"),
            New SchemaRelationshipModel("FK_tblExamSessionApplicant_tblExamBoardGrade", "tblExamSessionApplicant", "ExamBoardGrade", "tblExamBoardGrade", "ExamBoardGrade"),
            New SchemaRelationshipModel("FK_tblExamSessionApplicant_tblExamSession", "tblExamSessionApplicant", "ExamSession", "tblExamSession", "ExamSession"),
            New SchemaRelationshipModel("FK_tblExamSessionApplicant_tblInterestSource", "tblExamSessionApplicant", "InterestSource", "tblInterestSource", "InterestSource"),
            New SchemaRelationshipModel("FK_tblExamSessionApplicant_tblLeaveReason", "tblExamSessionApplicant", "LeaveReason", "tblLeaveReason", "LeaveReason"),
            New SchemaRelationshipModel("FK_tblExamSessionApplicant_tblTortenixForm", "tblExamSessionApplicant", "AdditionalInformationForm", "tblTortenixForm", "TortenixForm"),
            New SchemaRelationshipModel("FK_tblExamSessionApplicant_tblPupil", "tblExamSessionApplicant", "PupilID", "tblPupil", "PupilID"),
            New SchemaRelationshipModel("FK_tblExamSessionApplicant_tblSubject", "tblExamSessionApplicant", "Subject", "tblSubject", "Subject"),
            New SchemaRelationshipModel("FK_tblExamSessionApplicant_tblVATCode", "tblExamSessionApplicant", "VATCode", "tblVATCode", "VATCode"),
            New SchemaRelationshipModel("FK_tblExamSessionGrade_tblExamBoardGrade", "tblExamSessionGrade", "ExamBoardGrade", "tblExamBoardGrade", "ExamBoardGrade"),
            New SchemaRelationshipModel("FK_tblExamSessionGrade_tblExamSession", "tblExamSessionGrade", "ExamSession", "tblExamSession", "ExamSession"),
            New SchemaRelationshipModel("FK_tblExamSessionSubject_tblExamSession", "tblExamSessionSubject", "ExamSession", "tblExamSession", "ExamSession"),
            New SchemaRelationshipModel("FK_tblExamSessionSubject_tblSubject", "tblExamSessionSubject", "Subject", "tblSubject", "Subject"),
            New SchemaRelationshipModel("FK_tblExamSessionTimeSlot_tblExamSession", "tblExamSessionTimeSlot", "ExamSession", "tblExamSession", "ExamSession"),
            New SchemaRelationshipModel("FK_tblExamSessionTimeSlot_tblExamSessionApplicant", "tblExamSessionTimeSlot", "ExamSessionApplicant", "tblExamSessionApplicant", "ExamSessionApplicant"),
            New SchemaRelationshipModel("FK_tblFunctionLog_tblUser", "tblFunctionLog", "UserID", "tblUser", "UserID"),
            New SchemaRelationshipModel("FK_tblGroup_tblActivityLevel", "tblGroup", "ActivityLevel", "tblActivityLevel", "ActivityLevel"),
            New SchemaRelationshipModel("FK_tblGroup_tblActivityRate", "tblGroup", "ActivityRate", "tblActivityRate", "ActivityRate"),
            New SchemaRelationshipModel("FK_tblGroup_tblActivitySection", "tblGroup", "ActivitySection", "tblActivitySection", "ActivitySection"),
            New SchemaRelationshipModel("FK_tblGroup_tblCentre", "tblGroup", "CentreID", "tblCentre", "CentreID"),
            New SchemaRelationshipModel("FK_tblGroup_tblDepartment", "tblGroup", "Department", "tblDepartment", "Department"),
            New SchemaRelationshipModel("FK_tblGroup_tblGenre", "tblGroup", "Genre", "tblGenre", "Genre"),
            New SchemaRelationshipModel("FK_tblGroup_tblGroup", "tblGroup", "GroupID", "tblGroup", "GroupID"),
            New SchemaRelationshipModel("FK_tblGroup_tblLedgerCode", "tblGroup", "LedgerCode", "tblLedgerCode", "LedgerCode"),
            New SchemaRelationshipModel("FK_tblGroup_tblServiceType", "tblGroup", "ServiceType", "tblServiceType", "ServiceType"),
            New SchemaRelationshipModel("FK_tblGroup_tblTeacher", "tblGroup", "TeacherID", "tblTeacher", "TeacherID"),
            New SchemaRelationshipModel("FK_tblGroup_tblVATCode", "tblGroup", "VATCode", "tblVATCode", "VATCode"),
            New SchemaRelationshipModel("FK_tblGroupEquipment_tblGroup", "tblGroupEquipment", "GroupID", "tblGroup", "GroupID"),
            New SchemaRelationshipModel("FK_tblGroupEquipmentOrder_tblDLInvoice", "tblGroupEquipmentOrder", "InvoiceTransID", "tblDLInvoice", "TransID"),
            New SchemaRelationshipModel("FK_tblGroupEquipmentOrder_tblGroupEquipment", "tblGroupEquipmentOrder", "GroupEquipment", "tblGroupEquipment", "GroupEquipment"),
            New SchemaRelationshipModel("FK_tblGroupEquipmentOrder_tblGroupMember", "tblGroupEquipmentOrder", "GroupMemberID", "tblGroupMember", "GroupMemberID"),
            New SchemaRelationshipModel("FK_tblGroupMember_tblAuditionApplicant", "tblGroupMember", "AuditionApplicant", "tblAuditionApplicant", "AuditionApplicant"),
            New SchemaRelationshipModel("FK_tblGroupMember_tblBooker", "tblGroupMember", "Booker", "tblBooker", "Booker"),
            New SchemaRelationshipModel("FK_tblGroupMember_tblBursary", "tblGroupMember", "Bursary1", "tblBursary", "Bursary"),
            New SchemaRelationshipModel("FK_tblGroupMember_tblBursary1", "tblGroupMember", "Bursary2", "tblBursary", "Bursary"),
            New SchemaRelationshipModel("FK_tblGroupMember_tblDebtor", "tblGroupMember", "Debtor", "tblDebtor", "Debtor"),
            New SchemaRelationshipModel("FK_tblGroupMember_tblGroup", "tblGroupMember", "GroupID", "tblGroup", "GroupID"),
            New SchemaRelationshipModel("FK_tblGroupMember_tblLeaveReason", "tblGroupMember", "LeaveReason", "tblLeaveReason", "LeaveReason"),
            New SchemaRelationshipModel("FK_tblGroupMember_tblTortenixForm", "tblGroupMember", "AdditionalInformationForm", "tblTortenixForm", "TortenixForm"),
            New SchemaRelationshipModel("FK_tblGroupMember_tblPupil", "tblGroupMember", "PupilID", "tblPupil", "PupilID"),
            New SchemaRelationshipModel("FK_tblGroupMember_tblRemission", "tblGroupMember", "Remission", "tblRemission", "Remission"),
            New SchemaRelationshipModel("FK_tblGroupMember_tblSubject", "tblGroupMember", "Subject", "tblSubject", "Subject"),
            New SchemaRelationshipModel("FK_tblGroupSubject_tblGroup", "tblGroupSubject", "GroupID", "tblGroup", "GroupID"),
            New SchemaRelationshipModel("FK_tblHire_tblActivityRate", "tblHire", "ActivityRate", "tblActivityRate", "ActivityRate"),
            New SchemaRelationshipModel("FK_tblHire_tblBooker", "tblHire", "Booker", "tblBooker", "Booker"),
            New SchemaRelationshipModel("FK_tblHire_tblBursary", "tblHire", "Bursary1", "tblBursary", "Bursary"),
            New SchemaRelationshipModel("FK_tblHire_tblBursary1", "tblHire", "Bursary2", "tblBursary", "Bursary"),
            New SchemaRelationshipModel("FK_tblHire_tblContact", "tblHire", "HirerID", "tblContact", "ContactID"),
            New SchemaRelationshipModel("FK_tblHire_tblTortenixForm", "tblHire", "AdditionalInformationForm", "tblTortenixForm", "TortenixForm"),
            New SchemaRelationshipModel("FK_tblHire_tblPupil", "tblHire", "PupilID", "tblPupil", "PupilID"),
            New SchemaRelationshipModel("FK_tblHire_tblRemission", "tblHire", "Remission", "tblRemission", "Remission"),
            New SchemaRelationshipModel("FK_tblHire_tblResourceGroup", "tblHire", "ResourceGroup", "tblResourceGroup", "ResourceGroup"),
            New SchemaRelationshipModel("FK_tblHire_tblServiceType", "tblHire", "ServiceType", "tblServiceType", "ServiceType"),
            New SchemaRelationshipModel("FK_tblHireAssignment_tblHire", "tblHireAssignment", "HireID", "tblHire", "HireID"),
            New SchemaRelationshipModel("FK_tblHireAssignment_tblResource", "tblHireAssignment", "ResourceID", "tblResource", "ResourceID"),
            New SchemaRelationshipModel("FK_tblInstrument_tblInstrumentLocation", "tblResource", "ResourceLocation", "tblResourceLocation", "ResourceLocation"),
            New SchemaRelationshipModel("FK_tblIssue_tblCustomer", "tblIssue", "CustomerID", "tblCustomer", "CustomerID"),
            New SchemaRelationshipModel("FK_tblIssue_tblIssueArea", "tblIssue", "IssueArea", "tblIssueArea", "IssueArea"),
            New SchemaRelationshipModel("FK_tblIssue_tblIssueClassification", "tblIssue", "IssueClassification", "tblIssueClassification", "IssueClassification"),
            New SchemaRelationshipModel("FK_tblIssue_tblIssueSeverity", "tblIssue", "IssueSeverity", "tblIssueSeverity", "IssueSeverity"),
            New SchemaRelationshipModel("FK_tblIssue_tblIssueTeam", "tblIssue", "IssueTeam", "tblIssueTeam", "IssueTeam"),
            New SchemaRelationshipModel("FK_tblIssueEvent_tblIssue", "tblIssueEvent", "IssueID", "tblIssue", "IssueID"),
            New SchemaRelationshipModel("FK_tblIssueEventAttachment_tblIssueEvent", "tblIssueEventAttachment", "IssueEventID", "tblIssueEvent", "IssueEventID"),
            New SchemaRelationshipModel("FK_tblIssueTeamMember_tblIssueTeam", "tblIssueTeamMember", "IssueTeam", "tblIssueTeam", "IssueTeam"),
            New SchemaRelationshipModel("FK_tblIssueTeamMember_tblUser", "tblIssueTeamMember", "UserID", "tblUser", "UserID"),
            New SchemaRelationshipModel("FK_tblMarketingListItem_tblContact", "tblMarketingListItem", "ContactID", "tblContact", "ContactID"),
            New SchemaRelationshipModel("FK_tblMarketingListItem_tblMarketingList", "tblMarketingListItem", "MarketingList", "tblMarketingList", "MarketingList"),
            New SchemaRelationshipModel("FK_tblOnlinePayment_tblPaymentScheduleLine", "tblOnlinePayment", "PaymentScheduleLine", "tblPaymentScheduleLine", "PaymentScheduleLine"),
            New SchemaRelationshipModel("FK_tblOnlinePayment_tblDebtor", "tblOnlinePayment", "Debtor", "tblDebtor", "Debtor"),
            New SchemaRelationshipModel("FK_tblOnlinePayment_tblDLInvoice", "tblOnlinePayment", "InvoiceTransID", "tblDLInvoice", "TransID"),
            New SchemaRelationshipModel("FK_tblOnlinePayment_tblOnlinePayment", "tblOnlinePayment", "OnlinePayment", "tblOnlinePayment", "OnlinePayment"),
            New SchemaRelationshipModel("FK_tblParameterEducation_tblEmailTemplate1", "tblParameterEducation", "EmailTemplateAccountVerification", "tblEmailTemplate", "EmailTemplate"),
            New SchemaRelationshipModel("FK_tblParameterEducation_tblEmailTemplate10", "tblParameterEducation", "EmailTemplateScheduledPaymentAmended", "tblEmailTemplate", "EmailTemplate"),
            New SchemaRelationshipModel("FK_tblParameterEducation_tblEmailTemplate11", "tblParameterEducation", "EmailTemplateRefundSuccess", "tblEmailTemplate", "EmailTemplate"),
            New SchemaRelationshipModel("FK_tblParameterEducation_tblEmailTemplate12", "tblParameterEducation", "EmailTemplateNewOrganisationDebtor", "tblEmailTemplate", "EmailTemplate"),
            New SchemaRelationshipModel("FK_tblParameterEducation_tblEmailTemplate13", "tblParameterEducation", "EmailTemplateFailedPaymentScheduleCancelled", "tblEmailTemplate", "EmailTemplate"),
            New SchemaRelationshipModel("FK_tblParameterEducation_tblEmailTemplate2", "tblParameterEducation", "EmailTemplateCardExpired", "tblEmailTemplate", "EmailTemplate"),
            New SchemaRelationshipModel("FK_tblParameterEducation_tblEmailTemplate3", "tblParameterEducation", "EmailTemplateFailedPayment", "tblEmailTemplate", "EmailTemplate"),
            New SchemaRelationshipModel("FK_tblParameterEducation_tblEmailTemplate4", "tblParameterEducation", "EmailTemplateInvoicePaymentProcessed", "tblEmailTemplate", "EmailTemplate"),
            New SchemaRelationshipModel("FK_tblParameterEducation_tblEmailTemplate5", "tblParameterEducation", "EmailTemplateNewAccount", "tblEmailTemplate", "EmailTemplate"),
            New SchemaRelationshipModel("FK_tblParameterEducation_tblEmailTemplate6", "tblParameterEducation", "EmailTemplatePaymentAndScheduleSuccess", "tblEmailTemplate", "EmailTemplate"),
            New SchemaRelationshipModel("FK_tblParameterEducation_tblEmailTemplate7", "tblParameterEducation", "EmailTemplatePaymentSuccess", "tblEmailTemplate", "EmailTemplate"),
            New SchemaRelationshipModel("FK_tblParameterEducation_tblEmailTemplate8", "tblParameterEducation", "EmailTemplateScheduledPayment", "tblEmailTemplate", "EmailTemplate"),
            New SchemaRelationshipModel("FK_tblParameterEducation_tblEmailTemplate9", "tblParameterEducation", "EmailTemplateScheduledPaymentProcessed", "tblEmailTemplate", "EmailTemplate"),
            New SchemaRelationshipModel("FK_tblTortenixFormItem_tblTortenixForm", "tblTortenixFormItem", "TortenixForm", "tblTortenixForm", "TortenixForm"),
            New SchemaRelationshipModel("FK_tblPayScalePoint_tblPayScale", "tblPayScalePoint", "PayScale", "tblPayScale", "PayScale"),
            New SchemaRelationshipModel("FK_tblProductLicence_tblCustomer", "tblProductLicence", "CustomerID", "tblCustomer", "CustomerID"),
            New SchemaRelationshipModel("FK_tblProductLicence_tblProduct", "tblProductLicence", "ProductID", "tblProduct", "ProductID"),
            New SchemaRelationshipModel("FK_tblProspectus_tblServiceType", "tblProspectus", "ServiceType", "tblServiceType", "ServiceType"),
            New SchemaRelationshipModel("FK_tblProspectusItem_tblTortenixForm", "tblProspectusItem", "AdditionalInformationForm", "tblTortenixForm", "TortenixForm"),
            New SchemaRelationshipModel("FK_tblProspectusItem_tblTortenixForm1", "tblProspectusItem", "InstrumentInformationForm", "tblTortenixForm", "TortenixForm"),
            New SchemaRelationshipModel("FK_tblProspectusItem_tblProspectus", "tblProspectusItem", "Prospectus", "tblProspectus", "Prospectus"),
            New SchemaRelationshipModel("FK_tblProspectusItem_tblTeacher", "tblProspectusItem", "TeacherID", "tblTeacher", "TeacherID"),
            New SchemaRelationshipModel("FK_tblProspectusItemLanguage_tblLanguage", "tblProspectusItemLanguage", "Language", "tblLanguage", "Language"),
            New SchemaRelationshipModel("FK_tblProspectusItemLanguage_tblProspectusItem", "tblProspectusItemLanguage", "ProspectusItem", "tblProspectusItem", "ProspectusItem"),
            New SchemaRelationshipModel("FK_tblProspectusVenue_tblContact", "tblProspectusVenue", "VenueID", "tblContact", "ContactID"),
            New SchemaRelationshipModel("FK_tblProspectusVenue_tblProspectus", "tblProspectusVenue", "Prospectus", "tblProspectus", "Prospectus"),
            New SchemaRelationshipModel("FK_tblPupil_tblContact", "tblPupil", "PupilID", "tblContact", "ContactID"),
            New SchemaRelationshipModel("FK_tblPupil_tblContact1", "tblPupil", "Contact1ID", "tblContact", "ContactID"),
            New SchemaRelationshipModel("FK_tblPupil_tblContact2", "tblPupil", "Contact2ID", "tblContact", "ContactID"),
            New SchemaRelationshipModel("FK_tblPupil_tblDisability", "tblPupil", "Disability1", "tblDisability", "Disability"),
            New SchemaRelationshipModel("FK_tblPupil_tblDisability1", "tblPupil", "Disability2", "tblDisability", "Disability"),
            New SchemaRelationshipModel("FK_tblPupil_tblDisability3", "tblPupil", "Disability3", "tblDisability", "Disability"),
            New SchemaRelationshipModel("FK_tblPupil_tblDisability4", "tblPupil", "Disability4", "tblDisability", "Disability"),
            New SchemaRelationshipModel("FK_tblPupil_tblDisability5", "tblPupil", "Disability5", "tblDisability", "Disability"),
            New SchemaRelationshipModel("FK_tblPupil_tblDisability6", "tblPupil", "Disability6", "tblDisability", "Disability"),
            New SchemaRelationshipModel("FK_tblPupil_tblDisability7", "tblPupil", "Disability7", "tblDisability", "Disability"),
            New SchemaRelationshipModel("FK_tblPupil_tblDisability8", "tblPupil", "Disability8", "tblDisability", "Disability"),
            New SchemaRelationshipModel("FK_tblPupil_tblEthnicGroup", "tblPupil", "EthnicGroup", "tblEthnicGroup", "EthnicGroup"),
            New SchemaRelationshipModel("FK_tblPupil_tblRelationshipType", "tblPupil", "Contact1RelationshipType", "tblRelationshipType", "RelationshipType"),
            New SchemaRelationshipModel("FK_tblPupil_tblRelationshipType1", "tblPupil", "Contact2RelationshipType", "tblRelationshipType", "RelationshipType"),
            New SchemaRelationshipModel("FK_tblPupilExam_tblExamBoard", "tblPupilExam", "ExamBoard", "tblExamBoard", "ExamBoard"),
            New SchemaRelationshipModel("FK_tblPupilExam_tblPupil", "tblPupilExam", "PupilID", "tblPupil", "PupilID"),
            New SchemaRelationshipModel("FK_tblPupilExam_tblTeacher", "tblPupilExam", "TeacherID", "tblTeacher", "TeacherID"),
            New SchemaRelationshipModel("FK_tblPupilSchool_tblPupil", "tblPupilSchool", "PupilID", "tblPupil", "PupilID"),
            New SchemaRelationshipModel("FK_tblPupilSchool_tblSchool", "tblPupilSchool", "SchoolID", "tblSchool", "SchoolID"),
            New SchemaRelationshipModel("FK_tblQnADocumentAnswer_tblQnADocument", "tblQnADocumentAnswer", "QnADocument", "tblQnADocument", "QnADocument"),
            New SchemaRelationshipModel("FK_tblQnADocumentQuestion_tblQnADocumentAnswer", "tblQnADocumentQuestion", "QnADocumentAnswer", "tblQnADocumentAnswer", "QnADocumentAnswer"),
            New SchemaRelationshipModel("FK_tblQueryPredicate_tblQuery", "tblQueryPredicate", "QueryID", "tblQuery", "QueryID"),
            New SchemaRelationshipModel("FK_tblRepairer_tblContact", "tblRepairer", "RepairerID", "tblContact", "ContactID"),
            New SchemaRelationshipModel("FK_tblReportComment_tblReportCommentCategory", "tblReportComment", "ReportCommentCategory", "tblReportCommentCategory", "ReportCommentCategory"),
            New SchemaRelationshipModel("FK_tblReportDisciplineComment_tblReportComment", "tblReportDisciplineComment", "ReportComment", "tblReportComment", "ReportComment"),
            New SchemaRelationshipModel("FK_tblReportDisciplineComment_tblReportDiscipline", "tblReportDisciplineComment", "ReportDiscipline", "tblReportDiscipline", "ReportDiscipline"),
            New SchemaRelationshipModel("FK_tblReportDisciplineTechnique_tblReportDiscipline", "tblReportDisciplineTechnique", "ReportDiscipline", "tblReportDiscipline", "ReportDiscipline"),
            New SchemaRelationshipModel("FK_tblReportDisciplineTechnique_tblReportTechnique", "tblReportDisciplineTechnique", "ReportTechnique", "tblReportTechnique", "ReportTechnique"),
            New SchemaRelationshipModel("FK_tblReportTechnique_tblReportTechniqueCategory", "tblReportTechnique", "ReportTechniqueCategory", "tblReportTechniqueCategory", "ReportTechniqueCategory"),
            New SchemaRelationshipModel("FK_tblReportTechniqueLevel_tblReportLevel", "tblReportTechniqueLevel", "ReportLevel", "tblReportLevel", "ReportLevel"),
            New SchemaRelationshipModel("FK_tblReportTechniqueLevel_tblReportTechnique", "tblReportTechniqueLevel", "ReportTechnique", "tblReportTechnique", "ReportTechnique"),
            New SchemaRelationshipModel("FK_tblResource_tblResourceGroup", "tblResource", "ResourceGroup", "tblResourceGroup", "ResourceGroup"),
            New SchemaRelationshipModel("FK_tblResource_tblResourceType", "tblResource", "ResourceType", "tblResourceType", "ResourceType"),
            New SchemaRelationshipModel("FK_tblResourceGroup_tblActivityRate", "tblResourceGroup", "ActivityRate", "tblActivityRate", "ActivityRate"),
            New SchemaRelationshipModel("FK_tblResourceGroup_tblInstrumentCategory", "tblResourceGroup", "ResourceCategory", "tblResourceCategory", "ResourceCategory"),
            New SchemaRelationshipModel("FK_tblResourceGroup_tblLedgerCode", "tblResourceGroup", "LedgerCode", "tblLedgerCode", "LedgerCode"),
            New SchemaRelationshipModel("FK_tblResourceGroup_tblVATCode", "tblResourceGroup", "VATCode", "tblVATCode", "VATCode"),
            New SchemaRelationshipModel("FK_tblResourceRepair_tblRepairer", "tblResourceRepair", "RepairerID", "tblRepairer", "RepairerID"),
            New SchemaRelationshipModel("FK_tblResourceRepair_tblResource", "tblResourceRepair", "ResourceID", "tblResource", "ResourceID"),
            New SchemaRelationshipModel("FK_tblResourceType_tblResourceGroup", "tblResourceType", "ResourceGroup", "tblResourceGroup", "ResourceGroup"),
            New SchemaRelationshipModel("FK_tblSchool_tblArea", "tblSchool", "Area", "tblArea", "Area"),
            New SchemaRelationshipModel("FK_tblSchool_tblContact", "tblSchool", "SchoolID", "tblContact", "ContactID"),
            New SchemaRelationshipModel("FK_tblSchool_tblLocalAuthority", "tblSchool", "LocalAuthority", "tblLocalAuthority", "LocalAuthority"),
            New SchemaRelationshipModel("FK_tblSchool_tblSchoolCategory", "tblSchool", "SchoolCategory", "tblSchoolCategory", "SchoolCategory"),
            New SchemaRelationshipModel("FK_tblSchool_tblSchoolType", "tblSchool", "SchoolType", "tblSchoolType", "SchoolType"),
            New SchemaRelationshipModel("FK_tblSchool_tblWard", "tblSchool", "Ward", "tblWard", "Ward"),
            New SchemaRelationshipModel("FK_tblServiceType_tblDepartment", "tblServiceType", "Department", "tblDepartment", "Department"),
            New SchemaRelationshipModel("FK_tblServiceType_tblEmailTemplate", "tblServiceType", "EmailTemplateApplicationSuccess", "tblEmailTemplate", "EmailTemplate"),
            New SchemaRelationshipModel("FK_tblServiceType_tblEmailTemplate1", "tblServiceType", "EmailTemplateWelcomeMessage", "tblEmailTemplate", "EmailTemplate"),
            New SchemaRelationshipModel("FK_tblServiceType_tblEmailTemplate10", "tblServiceType", "EmailTemplateStudyAccepted", "tblEmailTemplate", "EmailTemplate"),
            New SchemaRelationshipModel("FK_tblServiceType_tblEmailTemplate3", "tblServiceType", "EmailTemplateWithdrawalProcessed", "tblEmailTemplate", "EmailTemplate"),
            New SchemaRelationshipModel("FK_tblServiceType_tblEmailTemplate4", "tblServiceType", "EmailTemplateApplicationAccepted", "tblEmailTemplate", "EmailTemplate"),
            New SchemaRelationshipModel("FK_tblServiceType_tblEmailTemplate5", "tblServiceType", "EmailTemplateApplicationForApprovalSucesss", "tblEmailTemplate", "EmailTemplate"),
            New SchemaRelationshipModel("FK_tblServiceType_tblEmailTemplate6", "tblServiceType", "EmailTemplateApplicationRejected", "tblEmailTemplate", "EmailTemplate"),
            New SchemaRelationshipModel("FK_tblServiceType_tblEmailTemplate7", "tblServiceType", "EmailTemplateWaitingList", "tblEmailTemplate", "EmailTemplate"),
            New SchemaRelationshipModel("FK_tblServiceType_tblEmailTemplate8", "tblServiceType", "EmailTemplateWaitingListInvitation", "tblEmailTemplate", "EmailTemplate"),
            New SchemaRelationshipModel("FK_tblServiceType_tblEmailTemplate9", "tblServiceType", "EmailTemplateStudyOffer", "tblEmailTemplate", "EmailTemplate"),
            New SchemaRelationshipModel("FK_tblServiceType_tblServiceTypeCategory", "tblServiceType", "ServiceTypeCategory", "tblServiceTypeCategory", "ServiceTypeCategory"),
            New SchemaRelationshipModel("FK_tblServiceType_tblUser", "tblServiceType", "Manager", "tblUser", "UserID"),
            New SchemaRelationshipModel("FK_tblServiceType_tblUser1", "tblServiceType", "AssistantManager", "tblUser", "UserID"),
            New SchemaRelationshipModel("FK_tblSMSPurchaseLog_tblCustomer", "tblSMSPurchaseLog", "CustomerID", "tblCustomer", "CustomerID"),
            New SchemaRelationshipModel("FK_tblStudy_tblServiceType", "tblStudy", "ServiceType", "tblServiceType", "ServiceType"),
            New SchemaRelationshipModel("FK_tblStudy_tblVATCode", "tblStudy", "VATCode", "tblVATCode", "VATCode"),
            New SchemaRelationshipModel("FK_tblStudyItem_tblLedgerCode", "tblStudyItem", "LedgerCode", "tblLedgerCode", "LedgerCode"),
            New SchemaRelationshipModel("FK_tblStudyItem_tblStudy", "tblStudyItem", "Study", "tblStudy", "Study"),
            New SchemaRelationshipModel("FK_tblStudyMember_tblAuditionApplicant", "tblStudyMember", "AuditionApplicant", "tblAuditionApplicant", "AuditionApplicant"),
            New SchemaRelationshipModel("FK_tblStudyMember_tblBursary", "tblStudyMember", "Bursary1", "tblBursary", "Bursary"),
            New SchemaRelationshipModel("FK_tblStudyMember_tblBursary1", "tblStudyMember", "Bursary2", "tblBursary", "Bursary"),
            New SchemaRelationshipModel("FK_tblStudyMember_tblDebtor", "tblStudyMember", "Debtor", "tblDebtor", "Debtor"),
            New SchemaRelationshipModel("FK_tblStudyMember_tblDLInvoice", "tblStudyMember", "InvoiceTransID", "tblDLInvoice", "TransID"),
            New SchemaRelationshipModel("FK_tblStudyMember_tblLeaveReason", "tblStudyMember", "LeaveReason", "tblLeaveReason", "LeaveReason"),
            New SchemaRelationshipModel("FK_tblStudyMember_tblPupil", "tblStudyMember", "PupilID", "tblPupil", "PupilID"),
            New SchemaRelationshipModel("FK_tblStudyMember_tblStudy", "tblStudyMember", "Study", "tblStudy", "Study"),
            New SchemaRelationshipModel("FK_tblStudyMember_tblStudyMember", "tblStudyMember", "PreviousStudyMember", "tblStudyMember", "StudyMember"),
            New SchemaRelationshipModel("FK_tblStudyMember_tblVATCode", "tblStudyMember", "VATCode", "tblVATCode", "VATCode"),
            New SchemaRelationshipModel("FK_tblStudyMemberItem_tblStudyItem", "tblStudyMemberItem", "StudyItem", "tblStudyItem", "StudyItem"),
            New SchemaRelationshipModel("FK_tblStudyMemberItem_tblStudyMember", "tblStudyMemberItem", "StudyMember", "tblStudyMember", "StudyMember"),
            New SchemaRelationshipModel("FK_tblStudyPayment_tblPaymentSchedule", "tblStudyPayment", "PaymentSchedule", "tblPaymentSchedule", "PaymentSchedule"),
            New SchemaRelationshipModel("FK_tblStudyPayment_tblCardTransaction", "tblStudyPayment", "CardTransaction", "tblCardTransaction", "CardTransaction"),
            New SchemaRelationshipModel("FK_tblStudyPayment_tblDLInvoice", "tblStudyPayment", "InvoiceTransID", "tblDLInvoice", "TransID"),
            New SchemaRelationshipModel("FK_tblStudyPayment_tblStudyMember", "tblStudyPayment", "StudyMember", "tblStudyMember", "StudyMember"),
            New SchemaRelationshipModel("FK_tblTeacher_tblArea", "tblTeacher", "Area", "tblArea", "Area"),
            New SchemaRelationshipModel("FK_tblTeacher_tblContact", "tblTeacher", "TeacherID", "tblContact", "ContactID"),
            New SchemaRelationshipModel("FK_tblTeacher_tblFaculty", "tblTeacher", "Faculty", "tblFaculty", "Faculty"),
            New SchemaRelationshipModel("FK_tblTeacher_tblJobRole", "tblTeacher", "JobRole", "tblJobRole", "JobRole"),
            New SchemaRelationshipModel("FK_tblTeacher_tblTeacher", "tblTeacher", "LineManager", "tblTeacher", "TeacherID"),
            New SchemaRelationshipModel("FK_tblTeacher_tblTeacherContract", "tblTeacher", "TeacherContract", "tblTeacherContract", "TeacherContract"),
            New SchemaRelationshipModel("FK_tblTeacherContractYear_tblTeacherContract", "tblTeacherContractYear", "AcademicYear", "tblAcademicYear", "AcademicYear"),
            New SchemaRelationshipModel("FK_tblTeacherContractYear_tblTeacherContract1", "tblTeacherContractYear", "TeacherContract", "tblTeacherContract", "TeacherContract"),
            New SchemaRelationshipModel("FK_tblTeacherContractYearAllowance_tblTeacherContractYear", "tblTeacherContractYearAllowance", "TeacherContractYear", "tblTeacherContractYear", "TeacherContractYear"),
            New SchemaRelationshipModel("FK_tblTeacherContractYearAllowances_tblActivity", "tblTeacherContractYearAllowance", "Allowance", "tblActivity", "Activity"),
            New SchemaRelationshipModel("FK_tblTeacherFTE_tblTeacher", "tblTeacherFTE", "TeacherID", "tblTeacher", "TeacherID"),
            New SchemaRelationshipModel("FK_tblTeacherPayClaim_tblContact", "tblTeacherPayClaim", "VenueContactID", "tblContact", "ContactID"),
            New SchemaRelationshipModel("FK_tblTeacherPayClaim_tblLedgerCode", "tblTeacherPayClaim", "LedgerCode", "tblLedgerCode", "LedgerCode"),
            New SchemaRelationshipModel("FK_tblTeacherPayClaim_tblPayScale", "tblTeacherPayClaim", "PayScale", "tblPayScale", "PayScale"),
            New SchemaRelationshipModel("FK_tblTeacherPayClaim_tblTeacher", "tblTeacherPayClaim", "TeacherID", "tblTeacher", "TeacherID"),
            New SchemaRelationshipModel("FK_tblTeacherPayment_tblLedgerCode", "tblTeacherPayment", "LedgerCode", "tblLedgerCode", "LedgerCode"),
            New SchemaRelationshipModel("FK_tblTeacherPayment_tblTeacher1", "tblTeacherPayment", "TeacherID", "tblTeacher", "TeacherID"),
            New SchemaRelationshipModel("FK_tblTeacherPayScale_tblPayScale", "tblTeacherPayScale", "PayScale", "tblPayScale", "PayScale"),
            New SchemaRelationshipModel("FK_tblTeacherPayScale_tblTeacher", "tblTeacherPayScale", "TeacherID", "tblTeacher", "TeacherID"),
            New SchemaRelationshipModel("FK_tblTeacherQualification_tblTeacher", "tblTeacherQualification", "TeacherID", "tblTeacher", "TeacherID"),
            New SchemaRelationshipModel("FK_tblTeacherSubject_tblAssessment", "tblTeacherSubject", "ToAssessment", "tblAssessment", "Assessment"),
            New SchemaRelationshipModel("FK_tblTeacherSubject_tblSubject", "tblTeacherSubject", "Subject", "tblSubject", "Subject"),
            New SchemaRelationshipModel("FK_tblTeacherSubject_tblTeacher", "tblTeacherSubject", "TeacherID", "tblTeacher", "TeacherID"),
            New SchemaRelationshipModel("FK_tblTuitionApplicant_tblActivityPlan", "tblTuitionApplicant", "ActivityPlan", "tblActivityPlan", "ActivityPlan"),
            New SchemaRelationshipModel("FK_tblTuitionApplicant_tblActivityRate", "tblTuitionApplicant", "ActivityRate", "tblActivityRate", "ActivityRate"),
            New SchemaRelationshipModel("FK_tblTuitionApplicant_tblBooker", "tblTuitionApplicant", "Booker", "tblBooker", "Booker"),
            New SchemaRelationshipModel("FK_tblTuitionApplicant_tblBursary", "tblTuitionApplicant", "Bursary1", "tblBursary", "Bursary"),
            New SchemaRelationshipModel("FK_tblTuitionApplicant_tblBursary1", "tblTuitionApplicant", "Bursary2", "tblBursary", "Bursary"),
            New SchemaRelationshipModel("FK_tblTuitionApplicant_tblDebtor", "tblTuitionApplicant", "Debtor", "tblDebtor", "Debtor"),
            New SchemaRelationshipModel("FK_tblTuitionApplicant_tblInterestSource", "tblTuitionApplicant", "InterestSource", "tblInterestSource", "InterestSource"),
            New SchemaRelationshipModel("FK_tblTuitionApplicant_tblLeaveReason", "tblTuitionApplicant", "LeaveReason", "tblLeaveReason", "LeaveReason"),
            New SchemaRelationshipModel("FK_tblTuitionApplicant_tblTortenixForm", "tblTuitionApplicant", "AdditionalInformationForm", "tblTortenixForm", "TortenixForm"),
            New SchemaRelationshipModel("FK_tblTuitionApplicant_tblTortenixForm1", "tblTuitionApplicant", "HireInformationForm", "tblTortenixForm", "TortenixForm"),
            New SchemaRelationshipModel("FK_tblTuitionApplicant_tblProspectusItem", "tblTuitionApplicant", "ProspectusItem", "tblProspectusItem", "ProspectusItem"),
            New SchemaRelationshipModel("FK_tblTuitionApplicant_tblPupil", "tblTuitionApplicant", "PupilID", "tblPupil", "PupilID"),
            New SchemaRelationshipModel("FK_tblTuitionApplicant_tblRemission", "tblTuitionApplicant", "Remission", "tblRemission", "Remission"),
            New SchemaRelationshipModel("FK_tblTuitionApplicant_tblServiceType", "tblTuitionApplicant", "ServiceType", "tblServiceType", "ServiceType"),
            New SchemaRelationshipModel("FK_tblTuitionApplicant_tblSubject", "tblTuitionApplicant", "Subject", "tblSubject", "Subject"),
            New SchemaRelationshipModel("FK_tblTuitionApplicant_tblTeacher", "tblTuitionApplicant", "TeacherID", "tblTeacher", "TeacherID"),
            New SchemaRelationshipModel("FK_tblUser_tblContact", "tblUser", "UserID", "tblContact", "ContactID"),
            New SchemaRelationshipModel("FK_tblUserGroupRight_tblUserGroup", "tblUserGroupRight", "UserGroup", "tblUserGroup", "UserGroup"),
            New SchemaRelationshipModel("FK_tblUserRight_tblUser", "tblUserRight", "UserID", "tblUser", "UserID"),
            New SchemaRelationshipModel("FK_tblUserRight_tblUserGroup", "tblUserRight", "UserGroup", "tblUserGroup", "UserGroup"),
            New SchemaRelationshipModel("FK_tblVisionAssignment_tblTeacher", "tblVisionAssignment", "TeacherID", "tblTeacher", "TeacherID"),
            New SchemaRelationshipModel("FK_tblVisionAssignment_tblTeacher1", "tblVisionAssignment", "Moderator", "tblTeacher", "TeacherID"),
            New SchemaRelationshipModel("FK_tblVisionAssignment_tblTeacher2", "tblVisionAssignment", "Partner", "tblTeacher", "TeacherID"),
            New SchemaRelationshipModel("FK_tblVisionAssignment_tblVisionPeriod", "tblVisionAssignment", "VisionPeriod", "tblVisionPeriod", "VisionPeriod"),
            New SchemaRelationshipModel("FK_tblVisionAssignment_tblVisionWorkflow", "tblVisionAssignment", "VisionWorkflow", "tblVisionWorkflow", "VisionWorkflow"),
            New SchemaRelationshipModel("FK_tblVisionAssignmentItem_tblVisionAssignment", "tblVisionAssignmentItem", "VisionAssignment", "tblVisionAssignment", "VisionAssignment"),
            New SchemaRelationshipModel("FK_tblVisionAssignmentItem_tblVisionWorkflowItem", "tblVisionAssignmentItem", "VisionWorkflowItem", "tblVisionWorkflowItem", "VisionWorkflowItem"),
            New SchemaRelationshipModel("FK_tblVisionObservationCategory_tblVisionObservationSection", "tblVisionObservationCategory", "VisionObservationSection", "tblVisionObservationSection", "VisionObservationSection"),
            New SchemaRelationshipModel("FK_tblVisionObservationCategoryResponse_tblVisionObservationCategory", "tblVisionObservationCategoryResponse", "VisionObservationCategory", "tblVisionObservationCategory", "VisionObservationCategory"),
            New SchemaRelationshipModel("FK_tblVisionObservationCategoryResponse_tblVisionObservationSectionResponse", "tblVisionObservationCategoryResponse", "VisionObservationSectionResponse", "tblVisionObservationSectionResponse", "VisionObservationSectionResponse"),
            New SchemaRelationshipModel("FK_tblVisionObservationQuestion_tblVisionObservationCategory", "tblVisionObservationQuestion", "VisionObservationCategory", "tblVisionObservationCategory", "VisionObservationCategory"),
            New SchemaRelationshipModel("FK_tblVisionObservationQuestionResponse_tblVisionObservationCategoryResponse", "tblVisionObservationQuestionResponse", "VisionObservationCategoryResponse", "tblVisionObservationCategoryResponse", "VisionObservationCategoryResponse"),
            New SchemaRelationshipModel("FK_tblVisionObservationQuestionResponse_tblVisionObservationQuestion", "tblVisionObservationQuestionResponse", "VisionObservationQuestion", "tblVisionObservationQuestion", "VisionObservationQuestion"),
            New SchemaRelationshipModel("FK_tblVisionObservationSection_tblVisionObservation", "tblVisionObservationSection", "VisionObservation", "tblVisionObservation", "VisionObservation"),
            New SchemaRelationshipModel("FK_tblVisionObservationSectionResponse_tblVisionAssignmentItem1", "tblVisionObservationSectionResponse", "VisionAssignmentItem", "tblVisionAssignmentItem", "VisionAssignmentItem"),
            New SchemaRelationshipModel("FK_tblVisionObservationSectionResponse_tblVisionObservationSection", "tblVisionObservationSectionResponse", "VisionObservationSection", "tblVisionObservationSection", "VisionObservationSection"),
            New SchemaRelationshipModel("FK_tblVisionWorkflowItem_tblTortenixForm", "tblVisionWorkflowItem", "TortenixForm", "tblTortenixForm", "TortenixForm"),
            New SchemaRelationshipModel("FK_tblVisionWorkflowItem_tblVisionObservation", "tblVisionWorkflowItem", "VisionObservation", "tblVisionObservation", "VisionObservation"),
            New SchemaRelationshipModel("FK_tblVisionWorkflowItem_tblVisionWorkflow", "tblVisionWorkflowItem", "VisionWorkflow", "tblVisionWorkflow", "VisionWorkflow"),
            New SchemaRelationshipModel("FK_tblWard_tblLocalAuthority", "tblWard", "LocalAuthority", "tblLocalAuthority", "LocalAuthority")
        }
    End Function
    ''' <summary>
    ''' Starts a walk at AnchorTable and returns every table reached. A table is added after its
    ''' children, so the anchor is always the last item in ObjectList. For example, an anchor with
    ''' one child table that has no further links gives the list [child, anchor]. A failed column
    ''' lookup for the anchor gives an error reply. A failure further down only cuts short the
    ''' branch it happened in.
    ''' </summary>
    Public Async Function BuildSchema(ByVal AnchorTable As String) As Task(Of ServerObjectListReplyContext(Of SchemaTableModel))
        ' Shared by every level of the recursion. GetTable receives this same List object and adds
        ' to it directly, so no level returns its tables separately.
        Dim Schema As New List(Of SchemaTableModel)

        ' Each call gets its own LocalDatabase. Because the field is overwritten, two walks
        ' running at once on one SchemaManager would both read whichever instance was assigned
        ' last.
        LocalDatabase = New LocalDatabase
        ' A fresh set is needed for each walk. Suppose a first walk from A reached B, and a second
        ' BuildSchema(A) on the same instance kept the old set. B would still count as visited,
        ' its read would be skipped, and the second list would be [A] instead of [B, A]. The set
        ' uses the default string comparer, which is ordinal and case-sensitive, so "tblPupil" and
        ' "TBLPUPIL" would be tracked as two different tables.
        VisitedTables = New HashSet(Of String)

        'Build the schema...
        Dim Result As ServerReplyContext = Await GetTable(AnchorTable, Schema)

        'And return it
        Dim X As New ServerObjectListReplyContext(Of SchemaTableModel)
        ' Result is the anchor table's own column lookup. It can report Success even when some
        ' child table failed, and in that case Schema holds only the tables gathered before that
        ' failure, plus their ancestors.
        If Result.Success Then
            ' The caller receives the same list object that GetTable filled, in the order the
            ' tables finished. For example, suppose anchor A has entries A→B then A→C, and B has
            ' B→D. The appends run D, then B, then C, then A, which gives [D, B, C, A]. No table
            ' appears twice, because a child is skipped once its name is in VisitedTables. That
            ' includes the anchor, which is marked before any of its children are read.
            X.ObjectList = Schema
        Else
            ' On failure ObjectList is not assigned, so the caller gets the error context and none
            ' of the partial list.
            X.SetError(Result.ErrorContext)
        End If

        ' Every level of GetTable is awaited in turn, so this task completes only after the whole
        ' walk has finished. A caller awaiting it gets either this reply or an exception raised
        ' inside GetTable. The fields keep this walk's LocalDatabase and visited names after the
        ' return, because nothing clears them. The next BuildSchema call replaces both.
        Return X
    End Function
    ''' <summary>
    ''' Reads one table's columns, follows each relationship that names this table as its parent,
    ''' then appends the table to Tables. The walk is depth-first and awaits one child at a time, so
    ''' child tables are read in the order their entries appear in the relationship list. Tables
    ''' already reached in this walk are recorded, so a table reached through more than one entry
    ''' is read and appended only once.
    ''' </summary>
    Private Async Function GetTable(ByVal TableName As String, ByVal Tables As List(Of SchemaTableModel)) As Task(Of ServerReplyContext)

        'Get the schema for the specified table
        Dim Schema As New SchemaTableModel
        ' The table is marked before its columns are read and before any child is followed. This
        ' ordering is what ends cycles. For example, with A→B and B→A, the A entry found while
        ' reading B is recorded but not walked, which gives [B, A]. A table whose lookup fails
        ' stays marked, so a later entry in the same walk that points at it skips it rather than
        ' reading it again. That table then appears nowhere in the list. GetTable never checks the
        ' set for its own name, so the anchor is read even if the set already holds it.
        VisitedTables.Add(TableName)
        ' Both lists are created before the column lookup, so a table is never handed out with
        ' Nothing collections and the Add calls below need no checks.
        Schema.TableName = TableName
        ' This list is filled in name order, and each relationship below scans it to find the
        ' column to flag. For example, a table with columns Zeta and Alpha, where Alpha is the
        ' primary key, ends up as [Alpha (IsPrimaryKey), Zeta]. If an entry names Zeta as its
        ' parent column, Zeta's IsForeignKey is then set to True.
        Schema.SchemaColumns = New List(Of SchemaColumnModel)
        ' This list holds the entries whose parent is this table, in the order they appear in
        ' Relationships. It includes entries whose child was skipped because it was already
        ' visited. So it can name a table that appears earlier in the output list, or this table
        ' itself when an entry points back to it. It stops at the first entry whose child fails,
        ' and that entry is included.
        Schema.SchemaRelationships = New List(Of SchemaRelationshipModel)

        ' Called without Await, so the lookup has finished before the method goes on.
        Dim Columns As ServerObjectListReplyContext(Of LocalTableColumn) = LocalDatabase.GetTableColumns(TableName)

        ' On a failed lookup the table is not added and none of its relationships are followed.
        ' The failure goes back to the caller through the last line. On success the columns are
        ' sorted by name, not by their position in the table, so SchemaColumns order does not
        ' reflect table order.
        If Columns.Success Then

            'Add the columns to the list
            For Each C As LocalTableColumn In Columns.ObjectList.OrderBy(Function(x) x.Name)

                ' IsForeignKey keeps its default here. It is set further down, and only on columns
                ' that some relationship names.
                Schema.SchemaColumns.Add(New SchemaColumnModel With {
                                         .ColumnName = C.Name,
                                         .IsPrimaryKey = C.PK,
                                         .DataType = C.Type})
            Next

            'And check the relationships for any child tables
            For Each R As SchemaRelationshipModel In Relationships.Where(Function(x) x.ParentTableName = TableName)
                ' The relationship is recorded on this table, the one matched as parent, before
                ' its child is read, so it is kept even if reading the child fails.
                Schema.SchemaRelationships.Add(R)
                ' ParentColumnName must match one of this table's column names as compared by =.
                ' If none matches, FirstOrDefault returns Nothing and setting IsForeignKey throws
                ' a NullReferenceException. That exception leaves BuildSchema instead of producing
                ' an error reply. Several entries naming the same column just set the same flag
                ' again.
                Schema.SchemaColumns.Where(Function(x) x.ColumnName = R.ParentColumnName).FirstOrDefault.IsForeignKey = True
                ' This check comes after the entry is recorded and its column flagged, so a
                ' repeated or cyclic link still lists the relationship and marks the column. Only
                ' the recursion is skipped. For example, with A(X)→C and A(Y)→C, both entries are
                ' recorded and both X and Y are flagged, but C is read once, through the first
                ' entry. A skipped child counts as neither success nor failure, so the loop moves
                ' on to the next entry. Without this check, a cycle such as A→B→A would keep
                ' calling GetTable and the walk would never end.
                If VisitedTables.Contains(R.ChildTableName) Then Continue For
                ' Recursion depth follows the length of the relationship chain from the anchor.
                ' Each child is walked in full, including its own children, before the next
                ' relationship of this table is considered.
                Dim FKResult As ServerReplyContext = Await GetTable(R.ChildTableName, Tables)
                ' A failed child stops only this table's remaining relationships. This table is
                ' still appended below, and the reply returned is this table's own lookup, so the
                ' failure does not reach the level above.
                If FKResult.Success = False Then
                    ' Relationships after this one are neither recorded on this table nor walked,
                    ' so SchemaRelationships holds only those reached before the failure.
                    Exit For
                End If
            Next

            'And add to the list
            Tables.Add(Schema)
        End If

        ' The reply reflects only this table's column lookup. Child results were already acted on
        ' above and are not merged in.
        Return Columns.ToServerReplyContext
    End Function
End Class
