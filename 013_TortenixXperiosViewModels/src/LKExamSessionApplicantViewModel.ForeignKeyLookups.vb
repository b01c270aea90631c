' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class LKExamSessionApplicantViewModel

    Private ReadOnly m_Booker_ContactLK As New List(Of LKContactViewModel) From {New LKContactViewModel}
    ''' <summary>
    ''' The booker's contact: its entry (Booker_ContactLK(0)) holds the contact's row once loaded
    ''' (ExamSessionApplicantViewModel.EnsureBooker_ContactLKLoadedAsync).
    ''' </summary>
    Public ReadOnly Property Booker_ContactLK As List(Of LKContactViewModel)
        Get
            Return m_Booker_ContactLK
        End Get
    End Property

End Class
