' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class DLInvoiceViewModel

    Private m_CreatedBy_UserLK As LKUserViewModel

End Class
