' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class LKExamSessionApplicantViewModel

    Private m_Booker_ContactLK As LKContactViewModel
    Public ReadOnly Property Booker_ContactLK As LKContactViewModel
        Get
            Return m_Booker_ContactLK
        End Get
    End Property

End Class
