' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class ExamSessionApplicantViewModel

    Private m_AdditionalInformationForm_TortenixFormLK As LKTortenixFormViewModel

    Private m_Bursary1_BursaryLK As LKBursaryViewModel

    Private m_DiscountCodeID_DiscountCodeLK As LKDiscountCodeViewModel

    Private m_ExamSession_ExamSessionLK As LKExamSessionViewModel

    Private m_InterestSource_InterestSourceLK As LKInterestSourceViewModel

    Private m_LeaveReason_LeaveReasonLK As LKLeaveReasonViewModel

    Private m_ServiceType_ServiceTypeLK As LKServiceTypeViewModel

    Private m_Subject_SubjectLK As LKSubjectViewModel

    Private m_Subsidy_SubsidyLK As LKSubsidyViewModel

End Class
