' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class ParameterPortalViewModel

    Public Property DetailedMedicalForm_TortenixFormLK As LKTortenixFormViewModel
        Get
            If Not DetailedMedicalForm.HasValue Then Return Nothing
            If TortenixFormLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals DetailedMedicalForm; otherwise the list is searched again.
            If m_DetailedMedicalForm_TortenixFormLK Is Nothing OrElse m_DetailedMedicalForm_TortenixFormLK.ID <> DetailedMedicalForm Then
                For Each lookupItem As LKTortenixFormViewModel In TortenixFormLK
                    If lookupItem.ID = DetailedMedicalForm Then
                        m_DetailedMedicalForm_TortenixFormLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_DetailedMedicalForm_TortenixFormLK
        End Get
        Set(value As LKTortenixFormViewModel)
            ' Setting Nothing clears the cached entry and leaves DetailedMedicalForm as it is.
            m_DetailedMedicalForm_TortenixFormLK = value
            If m_DetailedMedicalForm_TortenixFormLK IsNot Nothing AndAlso (DetailedMedicalForm Is Nothing OrElse DetailedMedicalForm <> m_DetailedMedicalForm_TortenixFormLK.ID) Then
                DetailedMedicalForm = m_DetailedMedicalForm_TortenixFormLK.ID
                Modified = True
            End If
        End Set
    End Property

End Class
