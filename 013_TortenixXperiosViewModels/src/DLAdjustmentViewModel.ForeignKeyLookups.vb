' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class DLAdjustmentViewModel

    Private m_ServiceType_ServiceTypeLK As LKServiceTypeViewModel

    Private m_DiscountCodeID_DiscountCodeLK As LKDiscountCodeViewModel

    Private m_ActivityRate_ActivityRateLK As LKActivityRateViewModel

    Private m_Bursary1_BursaryLK As LKBursaryViewModel

    Private m_Bursary2_BursaryLK As LKBursaryViewModel

    Private m_CreditReason_CreditReasonLK As LKCreditReasonViewModel

    Private m_Debtor_DebtorLK As LKDebtorViewModel

    Private m_LedgerCode_LedgerCodeLK As LKLedgerCodeViewModel

    Private m_PupilID_PupilLK As LKPupilViewModel

    Private m_Remission_RemissionLK As LKRemissionViewModel

    Private m_Subsidy_SubsidyLK As LKSubsidyViewModel

End Class
