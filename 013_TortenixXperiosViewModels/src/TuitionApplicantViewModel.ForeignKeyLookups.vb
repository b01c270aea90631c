' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class TuitionApplicantViewModel

    Private m_AcademicYear_AcademicYearLK As LKAcademicYearViewModel

    Private m_ActivityPlan_ActivityPlanLK As LKActivityPlanViewModel

    Private m_Activity_ActivityLK As LKActivityViewModel

    Private m_AdditionalInformationForm_TortenixFormLK As LKTortenixFormViewModel

    Private m_Booker_BookerLK As LKBookerViewModel

    Private m_Bursary1_BursaryLK As LKBursaryViewModel

    Private m_Bursary2_BursaryLK As LKBursaryViewModel

    Private m_Debtor_DebtorLK As LKDebtorViewModel
    Public Property Debtor_DebtorLK As LKDebtorViewModel
        Get
            Return m_Debtor_DebtorLK
        End Get
        Set(value As LKDebtorViewModel)
            ' Setting Nothing clears the cached entry and leaves Debtor as it is.
            m_Debtor_DebtorLK = value
            If m_Debtor_DebtorLK IsNot Nothing AndAlso (Debtor Is Nothing OrElse Debtor <> m_Debtor_DebtorLK.ID) Then
                Debtor = m_Debtor_DebtorLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Private m_DiscountCodeID_DiscountCodeLK As LKDiscountCodeViewModel
    Public Property DiscountCodeID_DiscountCodeLK As LKDiscountCodeViewModel
        Get
            If Not DiscountCodeID.HasValue Then Return Nothing
            If DiscountCodeLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals DiscountCodeID; otherwise the list is searched again.
            If m_DiscountCodeID_DiscountCodeLK Is Nothing OrElse m_DiscountCodeID_DiscountCodeLK.ID <> DiscountCodeID Then
                For Each lookupItem As LKDiscountCodeViewModel In DiscountCodeLK
                    If lookupItem.ID = DiscountCodeID Then
                        m_DiscountCodeID_DiscountCodeLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_DiscountCodeID_DiscountCodeLK
        End Get
        Set(value As LKDiscountCodeViewModel)
            ' Setting Nothing clears the cached entry and leaves DiscountCodeID as it is.
            m_DiscountCodeID_DiscountCodeLK = value
            If m_DiscountCodeID_DiscountCodeLK IsNot Nothing AndAlso (DiscountCodeID Is Nothing OrElse DiscountCodeID <> m_DiscountCodeID_DiscountCodeLK.ID) Then
                DiscountCodeID = m_DiscountCodeID_DiscountCodeLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Private m_HireInformationForm_TortenixFormLK As LKTortenixFormViewModel

    Private m_InterestSource_InterestSourceLK As LKInterestSourceViewModel

    Private m_Subject_SubjectLK As LKSubjectViewModel

    Private m_Subsidy_SubsidyLK As LKSubsidyViewModel

    Private m_TeacherID_TeacherLK As LKTeacherViewModel

    Private m_VATCode_VATCodeLK As LKVATCodeViewModel

    Private m_VenueContactID_ContactLK As LKContactViewModel

End Class
