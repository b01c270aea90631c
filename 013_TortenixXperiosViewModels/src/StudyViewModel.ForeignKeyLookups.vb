' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class StudyViewModel

    Public Property AcademicYear_AcademicYearLK As LKAcademicYearViewModel
        Get
            If AcademicYearLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals AcademicYear; otherwise the list is searched again.
            If m_AcademicYear_AcademicYearLK Is Nothing OrElse m_AcademicYear_AcademicYearLK.ID <> AcademicYear Then
                For Each lookupItem As LKAcademicYearViewModel In AcademicYearLK
                    If lookupItem.ID = AcademicYear Then
                        m_AcademicYear_AcademicYearLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_AcademicYear_AcademicYearLK
        End Get
        Set(value As LKAcademicYearViewModel)
            ' Setting Nothing clears the cached entry and leaves AcademicYear as it is.
            m_AcademicYear_AcademicYearLK = value
            If m_AcademicYear_AcademicYearLK IsNot Nothing AndAlso AcademicYear <> m_AcademicYear_AcademicYearLK.ID Then
                AcademicYear = m_AcademicYear_AcademicYearLK.ID
                Modified = True
            End If
        End Set
    End Property

    Public Property ServiceType_ServiceTypeLK As LKServiceTypeViewModel
        Get
            If ServiceTypeLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals ServiceType; otherwise the list is searched again.
            If m_ServiceType_ServiceTypeLK Is Nothing OrElse m_ServiceType_ServiceTypeLK.ID <> ServiceType Then
                For Each lookupItem As LKServiceTypeViewModel In ServiceTypeLK
                    If lookupItem.ID = ServiceType Then
                        m_ServiceType_ServiceTypeLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_ServiceType_ServiceTypeLK
        End Get
        Set(value As LKServiceTypeViewModel)
            ' Setting Nothing clears the cached entry and leaves ServiceType as it is.
            m_ServiceType_ServiceTypeLK = value
            If m_ServiceType_ServiceTypeLK IsNot Nothing AndAlso ServiceType <> m_ServiceType_ServiceTypeLK.ID Then
                ServiceType = m_ServiceType_ServiceTypeLK.ID
                Modified = True
            End If
        End Set
    End Property

    Public Property VATCode_VATCodeLK As LKVATCodeViewModel
        Get
            If VATCodeLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals VATCode; otherwise the list is searched again.
            If m_VATCode_VATCodeLK Is Nothing OrElse m_VATCode_VATCodeLK.ID <> VATCode Then
                For Each lookupItem As LKVATCodeViewModel In VATCodeLK
                    If lookupItem.ID = VATCode Then
                        m_VATCode_VATCodeLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_VATCode_VATCodeLK
        End Get
        Set(value As LKVATCodeViewModel)
            ' Setting Nothing clears the cached entry and leaves VATCode as it is.
            m_VATCode_VATCodeLK = value
            If m_VATCode_VATCodeLK IsNot Nothing AndAlso VATCode <> m_VATCode_VATCodeLK.ID Then
                VATCode = m_VATCode_VATCodeLK.ID
                Modified = True
            End If
        End Set
    End Property

End Class
