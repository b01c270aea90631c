' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class ResourceGroupViewModel

    Public Property ActivityRate_ActivityRateLK As LKActivityRateViewModel
        Get
            If Not ActivityRate.HasValue Then Return Nothing
            If ActivityRateLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals ActivityRate; otherwise the list is searched again.
            If m_ActivityRate_ActivityRateLK Is Nothing OrElse m_ActivityRate_ActivityRateLK.ID <> ActivityRate Then
                For Each lookupItem As LKActivityRateViewModel In ActivityRateLK
                    If lookupItem.ID = ActivityRate Then
                        m_ActivityRate_ActivityRateLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_ActivityRate_ActivityRateLK
        End Get
        Set(value As LKActivityRateViewModel)
            ' Setting Nothing clears the cached entry and leaves ActivityRate as it is.
            m_ActivityRate_ActivityRateLK = value
            If m_ActivityRate_ActivityRateLK IsNot Nothing AndAlso (ActivityRate Is Nothing OrElse ActivityRate <> m_ActivityRate_ActivityRateLK.ID) Then
                ActivityRate = m_ActivityRate_ActivityRateLK.ID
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

    Public Property ResourceCategory_ResourceCategoryLK As LKResourceCategoryViewModel
        Get
            If ResourceCategoryLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals ResourceCategory; otherwise the list is searched again.
            If m_ResourceCategory_ResourceCategoryLK Is Nothing OrElse m_ResourceCategory_ResourceCategoryLK.ID <> ResourceCategory Then
                For Each lookupItem As LKResourceCategoryViewModel In ResourceCategoryLK
                    If lookupItem.ID = ResourceCategory Then
                        m_ResourceCategory_ResourceCategoryLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_ResourceCategory_ResourceCategoryLK
        End Get
        Set(value As LKResourceCategoryViewModel)
            ' Setting Nothing clears the cached entry and leaves ResourceCategory as it is.
            m_ResourceCategory_ResourceCategoryLK = value
            If m_ResourceCategory_ResourceCategoryLK IsNot Nothing AndAlso ResourceCategory <> m_ResourceCategory_ResourceCategoryLK.ID Then
                ResourceCategory = m_ResourceCategory_ResourceCategoryLK.ID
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
