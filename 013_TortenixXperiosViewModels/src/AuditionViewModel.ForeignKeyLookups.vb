' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class AuditionViewModel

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

    Public Property ActivityLevel_ActivityLevelLK As LKActivityLevelViewModel
        Get
            If Not ActivityLevel.HasValue Then Return Nothing
            If ActivityLevelLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals ActivityLevel; otherwise the list is searched again.
            If m_ActivityLevel_ActivityLevelLK Is Nothing OrElse m_ActivityLevel_ActivityLevelLK.ID <> ActivityLevel Then
                For Each lookupItem As LKActivityLevelViewModel In ActivityLevelLK
                    If lookupItem.ID = ActivityLevel Then
                        m_ActivityLevel_ActivityLevelLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_ActivityLevel_ActivityLevelLK
        End Get
        Set(value As LKActivityLevelViewModel)
            ' Setting Nothing clears the cached entry and leaves ActivityLevel as it is.
            m_ActivityLevel_ActivityLevelLK = value
            If m_ActivityLevel_ActivityLevelLK IsNot Nothing AndAlso (ActivityLevel Is Nothing OrElse ActivityLevel <> m_ActivityLevel_ActivityLevelLK.ID) Then
                ActivityLevel = m_ActivityLevel_ActivityLevelLK.ID
                Modified = True
            End If
        End Set
    End Property

    Public Property ActivitySection_ActivitySectionLK As LKActivitySectionViewModel
        Get
            If Not ActivitySection.HasValue Then Return Nothing
            If ActivitySectionLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals ActivitySection; otherwise the list is searched again.
            If m_ActivitySection_ActivitySectionLK Is Nothing OrElse m_ActivitySection_ActivitySectionLK.ID <> ActivitySection Then
                For Each lookupItem As LKActivitySectionViewModel In ActivitySectionLK
                    If lookupItem.ID = ActivitySection Then
                        m_ActivitySection_ActivitySectionLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_ActivitySection_ActivitySectionLK
        End Get
        Set(value As LKActivitySectionViewModel)
            ' Setting Nothing clears the cached entry and leaves ActivitySection as it is.
            m_ActivitySection_ActivitySectionLK = value
            If m_ActivitySection_ActivitySectionLK IsNot Nothing AndAlso (ActivitySection Is Nothing OrElse ActivitySection <> m_ActivitySection_ActivitySectionLK.ID) Then
                ActivitySection = m_ActivitySection_ActivitySectionLK.ID
                Modified = True
            End If
        End Set
    End Property

    Public Property AdditionalInformationForm_TortenixFormLK As LKTortenixFormViewModel
        Get
            If Not AdditionalInformationForm.HasValue Then Return Nothing
            If TortenixFormLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals AdditionalInformationForm; otherwise the list is searched again.
            If m_AdditionalInformationForm_TortenixFormLK Is Nothing OrElse m_AdditionalInformationForm_TortenixFormLK.ID <> AdditionalInformationForm Then
                For Each lookupItem As LKTortenixFormViewModel In TortenixFormLK
                    If lookupItem.ID = AdditionalInformationForm Then
                        m_AdditionalInformationForm_TortenixFormLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_AdditionalInformationForm_TortenixFormLK
        End Get
        Set(value As LKTortenixFormViewModel)
            ' Setting Nothing clears the cached entry and leaves AdditionalInformationForm as it is.
            m_AdditionalInformationForm_TortenixFormLK = value
            If m_AdditionalInformationForm_TortenixFormLK IsNot Nothing AndAlso (AdditionalInformationForm Is Nothing OrElse AdditionalInformationForm <> m_AdditionalInformationForm_TortenixFormLK.ID) Then
                AdditionalInformationForm = m_AdditionalInformationForm_TortenixFormLK.ID
                Modified = True
            End If
        End Set
    End Property

    Public Property AuditionResultForm_TortenixFormLK As LKTortenixFormViewModel
        Get
            If Not AuditionResultForm.HasValue Then Return Nothing
            If TortenixFormLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals AuditionResultForm; otherwise the list is searched again.
            If m_AuditionResultForm_TortenixFormLK Is Nothing OrElse m_AuditionResultForm_TortenixFormLK.ID <> AuditionResultForm Then
                For Each lookupItem As LKTortenixFormViewModel In TortenixFormLK
                    If lookupItem.ID = AuditionResultForm Then
                        m_AuditionResultForm_TortenixFormLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_AuditionResultForm_TortenixFormLK
        End Get
        Set(value As LKTortenixFormViewModel)
            ' Setting Nothing clears the cached entry and leaves AuditionResultForm as it is.
            m_AuditionResultForm_TortenixFormLK = value
            If m_AuditionResultForm_TortenixFormLK IsNot Nothing AndAlso (AuditionResultForm Is Nothing OrElse AuditionResultForm <> m_AuditionResultForm_TortenixFormLK.ID) Then
                AuditionResultForm = m_AuditionResultForm_TortenixFormLK.ID
                Modified = True
            End If
        End Set
    End Property

    Public Property LedgerCode_LedgerCodeLK As LKLedgerCodeViewModel
        Get
            If LedgerCodeLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals LedgerCode; otherwise the list is searched again.
            If m_LedgerCode_LedgerCodeLK Is Nothing OrElse m_LedgerCode_LedgerCodeLK.ID <> LedgerCode Then
                For Each lookupItem As LKLedgerCodeViewModel In LedgerCodeLK
                    If lookupItem.ID = LedgerCode Then
                        m_LedgerCode_LedgerCodeLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_LedgerCode_LedgerCodeLK
        End Get
        Set(value As LKLedgerCodeViewModel)
            ' Setting Nothing clears the cached entry and leaves LedgerCode as it is.
            m_LedgerCode_LedgerCodeLK = value
            If m_LedgerCode_LedgerCodeLK IsNot Nothing AndAlso LedgerCode <> m_LedgerCode_LedgerCodeLK.ID Then
                LedgerCode = m_LedgerCode_LedgerCodeLK.ID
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
