' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class ActivityRateLanguageViewModel

    Public Property Language_LanguageLK As LKLanguageViewModel
        Get
            If LanguageLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals Language; otherwise the list is searched again.
            If m_Language_LanguageLK Is Nothing OrElse m_Language_LanguageLK.ID <> Language Then
                For Each lookupItem As LKLanguageViewModel In LanguageLK
                    If lookupItem.ID = Language Then
                        m_Language_LanguageLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_Language_LanguageLK
        End Get
        Set(value As LKLanguageViewModel)
            ' Setting Nothing clears the cached entry and leaves Language as it is.
            m_Language_LanguageLK = value
            If m_Language_LanguageLK IsNot Nothing AndAlso Language <> m_Language_LanguageLK.ID Then
                Language = m_Language_LanguageLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

End Class
