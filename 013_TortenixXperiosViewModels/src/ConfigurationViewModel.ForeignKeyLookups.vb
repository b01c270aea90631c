' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class ConfigurationViewModel

    Public Property ExemptVATCode_VATCodeLK As LKVATCodeViewModel
        Get
            If VATCodeLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals ExemptVATCode; otherwise the list is searched again.
            If m_ExemptVATCode_VATCodeLK Is Nothing OrElse m_ExemptVATCode_VATCodeLK.ID <> ExemptVATCode Then
                For Each lookupItem As LKVATCodeViewModel In VATCodeLK
                    If lookupItem.ID = ExemptVATCode Then
                        m_ExemptVATCode_VATCodeLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_ExemptVATCode_VATCodeLK
        End Get
        Set(value As LKVATCodeViewModel)
            ' Setting Nothing clears the cached entry and leaves ExemptVATCode as it is.
            m_ExemptVATCode_VATCodeLK = value
            If m_ExemptVATCode_VATCodeLK IsNot Nothing AndAlso ExemptVATCode <> m_ExemptVATCode_VATCodeLK.ID Then
                ExemptVATCode = m_ExemptVATCode_VATCodeLK.ID
                Modified = True
            End If
        End Set
    End Property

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
                Modified = True
            End If
        End Set
    End Property

    Public Property PupilConsent1ServiceType_ServiceTypeLK As LKServiceTypeViewModel
        Get
            If Not PupilConsent1ServiceType.HasValue Then Return Nothing
            If ServiceTypeLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals PupilConsent1ServiceType; otherwise the list is searched again.
            If m_PupilConsent1ServiceType_ServiceTypeLK Is Nothing OrElse m_PupilConsent1ServiceType_ServiceTypeLK.ID <> PupilConsent1ServiceType Then
                For Each lookupItem As LKServiceTypeViewModel In ServiceTypeLK
                    If lookupItem.ID = PupilConsent1ServiceType Then
                        m_PupilConsent1ServiceType_ServiceTypeLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_PupilConsent1ServiceType_ServiceTypeLK
        End Get
        Set(value As LKServiceTypeViewModel)
            ' Setting Nothing clears the cached entry and leaves PupilConsent1ServiceType as it is.
            m_PupilConsent1ServiceType_ServiceTypeLK = value
            If m_PupilConsent1ServiceType_ServiceTypeLK IsNot Nothing AndAlso (PupilConsent1ServiceType Is Nothing OrElse PupilConsent1ServiceType <> m_PupilConsent1ServiceType_ServiceTypeLK.ID) Then
                PupilConsent1ServiceType = m_PupilConsent1ServiceType_ServiceTypeLK.ID
                Modified = True
            End If
        End Set
    End Property

    Public Property PupilConsent2ServiceType_ServiceTypeLK As LKServiceTypeViewModel
        Get
            If Not PupilConsent2ServiceType.HasValue Then Return Nothing
            If ServiceTypeLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals PupilConsent2ServiceType; otherwise the list is searched again.
            If m_PupilConsent2ServiceType_ServiceTypeLK Is Nothing OrElse m_PupilConsent2ServiceType_ServiceTypeLK.ID <> PupilConsent2ServiceType Then
                For Each lookupItem As LKServiceTypeViewModel In ServiceTypeLK
                    If lookupItem.ID = PupilConsent2ServiceType Then
                        m_PupilConsent2ServiceType_ServiceTypeLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_PupilConsent2ServiceType_ServiceTypeLK
        End Get
        Set(value As LKServiceTypeViewModel)
            ' Setting Nothing clears the cached entry and leaves PupilConsent2ServiceType as it is.
            m_PupilConsent2ServiceType_ServiceTypeLK = value
            If m_PupilConsent2ServiceType_ServiceTypeLK IsNot Nothing AndAlso (PupilConsent2ServiceType Is Nothing OrElse PupilConsent2ServiceType <> m_PupilConsent2ServiceType_ServiceTypeLK.ID) Then
                PupilConsent2ServiceType = m_PupilConsent2ServiceType_ServiceTypeLK.ID
                Modified = True
            End If
        End Set
    End Property

    Public Property PupilConsent3ServiceType_ServiceTypeLK As LKServiceTypeViewModel
        Get
            If Not PupilConsent3ServiceType.HasValue Then Return Nothing
            If ServiceTypeLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals PupilConsent3ServiceType; otherwise the list is searched again.
            If m_PupilConsent3ServiceType_ServiceTypeLK Is Nothing OrElse m_PupilConsent3ServiceType_ServiceTypeLK.ID <> PupilConsent3ServiceType Then
                For Each lookupItem As LKServiceTypeViewModel In ServiceTypeLK
                    If lookupItem.ID = PupilConsent3ServiceType Then
                        m_PupilConsent3ServiceType_ServiceTypeLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_PupilConsent3ServiceType_ServiceTypeLK
        End Get
        Set(value As LKServiceTypeViewModel)
            ' Setting Nothing clears the cached entry and leaves PupilConsent3ServiceType as it is.
            m_PupilConsent3ServiceType_ServiceTypeLK = value
            If m_PupilConsent3ServiceType_ServiceTypeLK IsNot Nothing AndAlso (PupilConsent3ServiceType Is Nothing OrElse PupilConsent3ServiceType <> m_PupilConsent3ServiceType_ServiceTypeLK.ID) Then
                PupilConsent3ServiceType = m_PupilConsent3ServiceType_ServiceTypeLK.ID
                Modified = True
            End If
        End Set
    End Property

    Public Property PupilConsent4ServiceType_ServiceTypeLK As LKServiceTypeViewModel
        Get
            If Not PupilConsent4ServiceType.HasValue Then Return Nothing
            If ServiceTypeLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals PupilConsent4ServiceType; otherwise the list is searched again.
            If m_PupilConsent4ServiceType_ServiceTypeLK Is Nothing OrElse m_PupilConsent4ServiceType_ServiceTypeLK.ID <> PupilConsent4ServiceType Then
                For Each lookupItem As LKServiceTypeViewModel In ServiceTypeLK
                    If lookupItem.ID = PupilConsent4ServiceType Then
                        m_PupilConsent4ServiceType_ServiceTypeLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_PupilConsent4ServiceType_ServiceTypeLK
        End Get
        Set(value As LKServiceTypeViewModel)
            ' Setting Nothing clears the cached entry and leaves PupilConsent4ServiceType as it is.
            m_PupilConsent4ServiceType_ServiceTypeLK = value
            If m_PupilConsent4ServiceType_ServiceTypeLK IsNot Nothing AndAlso (PupilConsent4ServiceType Is Nothing OrElse PupilConsent4ServiceType <> m_PupilConsent4ServiceType_ServiceTypeLK.ID) Then
                PupilConsent4ServiceType = m_PupilConsent4ServiceType_ServiceTypeLK.ID
                Modified = True
            End If
        End Set
    End Property

    Public Property PupilConsent5ServiceType_ServiceTypeLK As LKServiceTypeViewModel
        Get
            If Not PupilConsent5ServiceType.HasValue Then Return Nothing
            If ServiceTypeLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals PupilConsent5ServiceType; otherwise the list is searched again.
            If m_PupilConsent5ServiceType_ServiceTypeLK Is Nothing OrElse m_PupilConsent5ServiceType_ServiceTypeLK.ID <> PupilConsent5ServiceType Then
                For Each lookupItem As LKServiceTypeViewModel In ServiceTypeLK
                    If lookupItem.ID = PupilConsent5ServiceType Then
                        m_PupilConsent5ServiceType_ServiceTypeLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_PupilConsent5ServiceType_ServiceTypeLK
        End Get
        Set(value As LKServiceTypeViewModel)
            ' Setting Nothing clears the cached entry and leaves PupilConsent5ServiceType as it is.
            m_PupilConsent5ServiceType_ServiceTypeLK = value
            If m_PupilConsent5ServiceType_ServiceTypeLK IsNot Nothing AndAlso (PupilConsent5ServiceType Is Nothing OrElse PupilConsent5ServiceType <> m_PupilConsent5ServiceType_ServiceTypeLK.ID) Then
                PupilConsent5ServiceType = m_PupilConsent5ServiceType_ServiceTypeLK.ID
                Modified = True
            End If
        End Set
    End Property

    Public Property PupilConsent6ServiceType_ServiceTypeLK As LKServiceTypeViewModel
        Get
            If Not PupilConsent6ServiceType.HasValue Then Return Nothing
            If ServiceTypeLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals PupilConsent6ServiceType; otherwise the list is searched again.
            If m_PupilConsent6ServiceType_ServiceTypeLK Is Nothing OrElse m_PupilConsent6ServiceType_ServiceTypeLK.ID <> PupilConsent6ServiceType Then
                For Each lookupItem As LKServiceTypeViewModel In ServiceTypeLK
                    If lookupItem.ID = PupilConsent6ServiceType Then
                        m_PupilConsent6ServiceType_ServiceTypeLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_PupilConsent6ServiceType_ServiceTypeLK
        End Get
        Set(value As LKServiceTypeViewModel)
            ' Setting Nothing clears the cached entry and leaves PupilConsent6ServiceType as it is.
            m_PupilConsent6ServiceType_ServiceTypeLK = value
            If m_PupilConsent6ServiceType_ServiceTypeLK IsNot Nothing AndAlso (PupilConsent6ServiceType Is Nothing OrElse PupilConsent6ServiceType <> m_PupilConsent6ServiceType_ServiceTypeLK.ID) Then
                PupilConsent6ServiceType = m_PupilConsent6ServiceType_ServiceTypeLK.ID
                Modified = True
            End If
        End Set
    End Property

End Class
