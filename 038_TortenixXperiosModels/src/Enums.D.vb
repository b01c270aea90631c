''' <summary>
''' Each enum below picks which dependent records to load with a parent model, and None = 0
''' means none. Members are distinct powers of two (1, 2, 4, ...), so several can be combined
''' with Or and tested with And.
''' </summary>
Public Enum ReportDisciplineDependantEnum
    None = 0 'No Dependancies
    ReportDisciplineCommentModel = 1 'Dependant Table
    ReportDisciplineTechniqueModel = 2 'Dependant Table
    ' The report discipline screen's names.
    ReportDisciplineComment = ReportDisciplineCommentModel
    ReportDisciplineTechnique = ReportDisciplineTechniqueModel
End Enum

Public Enum ReportCommentCategoryDependantEnum
    None = 0 'No Dependancies
    ReportCommentModel = 1 'Dependant Table
End Enum

Public Enum ContactActivityDependantEnum
    None = 0 'No Dependancies
    ContactActivityItemModel = 1 'Dependant Table
    ContactActivityAttachmentModel = 2 'Dependant Table
    ' The contact activity list's spellings.
    ContactActivityItem = ContactActivityItemModel
    ContactActivityAttachment = ContactActivityAttachmentModel
End Enum

''' <summary>
''' SubsidyModel is 4, not 3. This way ContactAssociationModel Or VenueRoomModel (1 Or 2 = 3)
''' never collides with a single member.
''' </summary>
Public Enum SchoolDependantEnum
    None = 0 'No Dependancies
    ContactAssociationModel = 1 'Dependant Table
    VenueRoomModel = 2 'Dependant Table
    SubsidyModel = 4 'Dependant Table
End Enum

Public Enum ReportTechniqueDependantEnum
    None = 0 'No Dependancies
    ReportTechniqueLevelModel = 1 'Dependant Table
End Enum

''' <summary>
''' The same rule applies here. TeacherPayScaleModel Or TeacherContractAgreementModel = 5, and
''' all three together = 7.
''' </summary>
Public Enum TeacherContractDependantEnum
    None = 0 'No Dependancies
    TeacherPayScaleModel = 1 'Dependant Table
    TeacherContractFTEModel = 2 'Dependant Table
    TeacherContractAgreementModel = 4 'Dependant Table
    ' The view models' spellings of the same tables.
    PayScales = TeacherPayScaleModel
    FTEs = TeacherContractFTEModel
    Agreements = TeacherContractAgreementModel
    IncludeChildColTeacherPayScaleModels = TeacherPayScaleModel
    IncludeChildColTeacherContractFTEModels = TeacherContractFTEModel
    IncludeChildColTeacherContractAgreementModels = TeacherContractAgreementModel
End Enum

Public Enum StudyDependantEnum
    None = 0 'No Dependancies
    StudyItemModel = 1 'Dependant Table
End Enum

Public Enum SubjectDependantEnum
    None = 0 'No Dependancies
    SubjectLanguageModel = 1 'Dependant Table
End Enum

Public Enum VisionWorkflowDependantEnum
    None = 0 'No Dependancies
    VisionWorkflowItemModel = 1 'Dependant Table
End Enum

Public Enum PayScaleDependantEnum
    None = 0 'No Dependancies
    PayScalePointModel = 1 'Dependant Table
End Enum

Public Enum DataPointDependantEnum
    None = 0 'No Dependancies
    DataPointEventModel = 1 'Dependant Table
End Enum

Public Enum AuditionApplicantDependantEnum
    None = 0 'No Dependancies
    AuditionApplicantItemModel = 1 'Dependant Table
    AuditionApplicantTimeSlotModel = 2 'Dependant Table
End Enum

Public Enum ConsultationEventDependantEnum
    None = 0 'No Dependancies
    ConsultationEventServiceTypeModel = 1 'Dependant Table
    ConsultationEventSessionModel = 2 'Dependant Table
End Enum

Public Enum ExamBoardDependantEnum
    None = 0 'No Dependancies
    ExamBoardGradeModel = 1 'Dependant Table
    ExamBoardCentreModel = 2 'Dependant Table
End Enum

Public Enum DLInvoiceDependantEnum
    None = 0 'No Dependancies
    DLInvoiceLineModel = 1 'Dependant Table
End Enum

Public Enum EventDependantEnum
    None = 0 'No Dependancies
    EventExtraModel = 1 'Dependant Table
End Enum

Public Enum TeacherDependantEnum
    None = 0 'No Dependancies
    TeacherContractModel = 1 'Dependant Table
    TeacherActivityModel = 2 'Dependant Table
End Enum

Public Enum ResourceGroupDependantEnum
    None = 0 'No Dependancies
    ResourceTypeModel = 1 'Dependant Table
End Enum

Public Enum TortenixFormDependantEnum
    None = 0 'No Dependancies
    TortenixFormItemModel = 1 'Dependant Table
    ' The form view model's spellings: its item list, and the base's default mask (none).
    TortenixFormItemList = TortenixFormItemModel
    Default_ = None
End Enum

Public Enum BookingDependantEnum
    None = 0 'No Dependancies
    BookingLineModel = 1 'Dependant Table
    BookingPupilModel = 2 'Dependant Table
End Enum

''' <summary>
''' VenueRoomModel is 1 here but 2 in SchoolDependantEnum. The same name has a different bit in
''' each enum, so a value must not be carried between the two by number.
''' </summary>
Public Enum CentreDependantEnum
    None = 0 'No Dependancies
    VenueRoomModel = 1 'Dependant Table
End Enum

Public Enum VisionAssignmentDependantEnum
    None = 0 'No Dependancies
    VisionAssignmentItemModel = 1 'Dependant Table
End Enum

Public Enum ActivityPlanDependantEnum
    None = 0 'No Dependancies
    ActivityPlanYearModel = 1 'Dependant Table
End Enum

Public Enum ExamSessionDependantEnum
    None = 0 'No Dependancies
    ExamSessionTimeSlotModel = 1 'Dependant Table
End Enum

''' <summary>
''' A new member must take the next unused power of two, 32. A value such as 3 would read as
''' AuditionSubjectModel plus AuditionGenreModel.
''' </summary>
Public Enum AuditionDependantEnum
    None = 0 'No Dependancies
    AuditionSubjectModel = 1 'Dependant Table
    AuditionGenreModel = 2 'Dependant Table
    AuditionExamBoardModel = 4 'Dependant Table
    ''' <summary>
    ''' Example: AuditionSubjectModel Or AuditionTimeSlotModel = 9. Without a Flags attribute,
    ''' ToString of 9 returns "9" rather than member names. Test membership with (value And
    ''' AuditionTimeSlotModel) &lt;&gt; 0, not with equality.
    ''' </summary>
    AuditionTimeSlotModel = 8 'Dependant Table
    AuditionItemModel = 16 'Dependant Table
End Enum

Public Enum DLRefundDependantEnum
    None = 0 'No Dependancies
    DLRefundLineModel = 1 'Dependant Table
End Enum

Public Enum IssueTeamDependantEnum
    None = 0 'No Dependancies
    IssueTeamMemberModel = 1 'Dependant Table
End Enum

Public Enum AcademicYearDependantEnum
    None = 0 'No Dependancies
    AcademicYearTermModel = 1 'Dependant Table
End Enum

Public Enum TranslationDependantEnum
    None = 0 'No Dependancies
    TranslationLanguageModel = 1 'Dependant Table
End Enum

Public Enum CampaignDependantEnum
    None = 0 'No Dependancies
    CampaignStageModel = 1 'Dependant Table
End Enum

Public Enum UserDependantEnum
    None = 0 'No Dependancies
    UserRightModel = 1 'Dependant Table
End Enum

Public Enum ServiceTypeDependantEnum
    None = 0 'No Dependancies
    ReportPeriodModel = 1 'Dependant Table
    ' The service type screen's name for its report periods area.
    AreaIncluded = ReportPeriodModel
End Enum

Public Enum ProspectusItemDependantEnum
    None = 0 'No Dependancies
    ProspectusItemSubjectModel = 1 'Dependant Table
    ProspectusItemLanguageModel = 2 'Dependant Table
    ' The prospectus item collection's names for the two dependant tables.
    Subjects = ProspectusItemSubjectModel
    Languages = ProspectusItemLanguageModel
End Enum

Public Enum GroupDependantEnum
    None = 0 'No Dependancies
    GroupSubjectModel = 1 'Dependant Table
End Enum

Public Enum ActivityRateDependantEnum
    None = 0 'No Dependancies
    ActivityRateChargeModel = 1 'Dependant Table
    ActivityRateLanguageModel = 2 'Dependant Table
End Enum
