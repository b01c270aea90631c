' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class DLReceiptViewModel

    Private m_Debtor_DebtorLK As LKDebtorViewModel

End Class
