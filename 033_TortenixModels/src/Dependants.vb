' Enumerations, one per parent model, whose non-None members carry the names of that parent's
' dependant model classes. In each, None takes the implicit value 0 and later members count up
' from it unless given a value, so a variable that is never set means no dependant. Several add a
' second name bound to an existing member's value, so both spellings parse to one value and
' compare equal.
Imports Newtonsoft.Json
Imports Tortenix.Core

Public Enum AcademicYearDependantEnum
	None
	AcademicYearTermModel
End Enum

Public Enum ActivityPlanDependantEnum
	None
	ActivityPlanYearModel
End Enum

Public Enum ApplicationDependantEnum
	None
	ApplicationLineModel
	' The spelling some view models use.
	ApplicationLines = ApplicationLineModel
End Enum

Public Enum ApplicationLineDependantEnum
	None
	ApplicationLineContactConsentModel
	' The spelling some view models use.
	ApplicationLineContactConsents = ApplicationLineContactConsentModel
End Enum

Public Enum AuditionDependantEnum
	None
	AuditionSubjectModel
	AuditionGenreModel
	''' <summary>
	''' The explicit values break the 0, 1, 2 sequence and jump to 4 and 8, so each non-None member
	''' here is a distinct bit.
	''' </summary>
	AuditionExamBoardModel = 4
	AuditionItemModel = 8
End Enum

Public Enum AuditionApplicantDependantEnum
	None
	AuditionApplicantItemModel
	' The spelling some view models use.
	AuditionApplicantItems = AuditionApplicantItemModel
End Enum

Public Enum AuditionApplicantItemDependantEnum
	None
	AuditionApplicantItemTimeSlotModel
	' The spelling some view models use.
	AuditionApplicantItemTimeSlot = AuditionApplicantItemTimeSlotModel
End Enum

Public Enum AuditionItemDependantEnum
	None
	AuditionItemTimeSlotModel
	' The spelling some view models use.
	AuditionItemTimeSlots = AuditionItemTimeSlotModel
End Enum

Public Enum ActivityRateDependantEnum
	None
	ActivityRateChargeModel
End Enum

Public Enum PayScaleDependantEnum
	None
	PayScalePointModel
End Enum

Public Enum StudyDependantEnum
	None
	StudyItemModel
End Enum

Public Enum TeacherContractDependantEnum
	None
	TeacherContractYearModel
End Enum

Public Enum TeacherDependantEnum
	None
	''' <summary>
	''' Members are numbered by position, so FTE is 1 and Qualification is 2, and reordering them
	''' changes their values.
	''' </summary>
	TeacherFTEModel
	TeacherQualificationModel
End Enum

Public Enum CampaignDependantEnum
	None
	CampaignStageModel
End Enum

Public Enum VisionWorkflowDependantEnum
	None
	VisionWorkflowItemModel
End Enum

Public Enum GroupDependantEnum
	None
	GroupSubjectModel
End Enum

Public Enum CustomerDependantEnum
	None
	ProductLicenceModel
End Enum

Public Enum UserGroupDependantEnum
	None
	UserGroupRightModel
End Enum

Public Enum UserDependantEnum
	None
	UserRightModel
End Enum

Public Enum MarketingListDependantEnum
	None
	MarketingListItemModel
End Enum

Public Enum ExamBoardDependantEnum
	None
	ExamBoardGradeModel
	ExamBoardCentreModel
End Enum

Public Enum QueryDependantEnum
	None
	QueryPredicateModel
End Enum

Public Enum TortenixFormDependantEnum
	None
	TortenixFormItemModel
End Enum

Public Enum IssueTeamDependantEnum
	None
	IssueTeamMemberModel
End Enum

Public Enum VisionAssignmentDependantEnum
	None
	VisionAssignmentItemModel
	' The spelling some view models use.
	VisionAssignmentItems = VisionAssignmentItemModel
End Enum

Public Enum QnADocumentDependantEnum
	None
	QnADocumentAnswerModel
End Enum

Public Enum QnADocumentAnswerDependantEnum
	None
	QnADocumentQuestionModel
	' The spelling some view models use.
	QnADocumentQuestionModels = QnADocumentQuestionModel
End Enum

Public Enum ResourceGroupDependantEnum
	None
	ResourceTypeModel
End Enum

Public Enum ProspectusDependantEnum
	None
	ProspectusItemModel
End Enum

Public Enum DocumentTemplateDependantEnum
	None
	DocumentTemplateVersionModel
End Enum

Public Enum SchoolDependantEnum
	None
	ContactAssociationModel
End Enum

Public Enum ContactActivityDependantEnum
	None
	ContactActivityItemModel
	ContactActivityAttachmentModel
End Enum

Public Enum DataPointDependantEnum
	None
	DataPointEventModel
End Enum

Public Enum DLInvoiceDependantEnum
	None
	DLInvoiceLineModel
	' The spelling some view models use.
	LINES = DLInvoiceLineModel
End Enum

Public Enum DLRefundDependantEnum
	None
	DLRefundLineModel
	' The spelling some view models use.
	DLRefundLines = DLRefundLineModel
End Enum
