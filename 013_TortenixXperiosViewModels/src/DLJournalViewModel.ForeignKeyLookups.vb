' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class DLJournalViewModel

    Private m_AcademicYearTerm_AcademicYearTermLK As LKAcademicYearTermViewModel

    Private m_AcademicYear_AcademicYearLK As LKAcademicYearViewModel

End Class
