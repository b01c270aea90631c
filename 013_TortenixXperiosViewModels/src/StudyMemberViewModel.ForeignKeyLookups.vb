' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class StudyMemberViewModel

    Private m_AuditionApplicant_AuditionApplicantLK As LKAuditionApplicantViewModel

    Private m_ServiceType_ServiceTypeLK As LKServiceTypeViewModel

    Private m_Study_StudyLK As LKStudyViewModel

End Class
