' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class DLInvoiceLineViewModel

    Private m_ActivityRate_ActivityRateLK As LKActivityRateViewModel

    Private m_Bursary1_BursaryLK As LKBursaryViewModel

    Private m_Bursary2_BursaryLK As LKBursaryViewModel

    Private m_DiscountCodeID_DiscountCodeLK As LKDiscountCodeViewModel

    Private m_Remission_RemissionLK As LKRemissionViewModel

    Private m_SubsidyTransLineID_DLInvoiceLineLK As LKDLInvoiceLineViewModel

    Private m_Subsidy_SubsidyLK As LKSubsidyViewModel

    Private m_VATCode_VATCodeLK As LKVATCodeViewModel

End Class
