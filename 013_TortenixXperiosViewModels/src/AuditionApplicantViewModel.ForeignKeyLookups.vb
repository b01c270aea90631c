' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class AuditionApplicantViewModel

    Private m_AdditionalInformationForm_TortenixFormLK As LKTortenixFormViewModel

    Private m_AuditionTimeSlot_AuditionTimeSlotLK As LKAuditionTimeSlotViewModel

    Private m_InvoiceTransID_DLInvoiceLK As LKDLInvoiceViewModel

    Private m_PupilID_PupilLK As LKPupilViewModel

    Private m_Remission_RemissionLK As LKRemissionViewModel

    Private m_VATCode_VATCodeLK As LKVATCodeViewModel

End Class
