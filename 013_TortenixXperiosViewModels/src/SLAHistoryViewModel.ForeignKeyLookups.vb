' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class SLAHistoryViewModel

    Public Property AcademicYearTerm_AcademicYearTermLK As LKAcademicYearTermViewModel
        Get
            If Not AcademicYearTerm.HasValue Then Return Nothing
            If AcademicYearTermLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals AcademicYearTerm; otherwise the list is searched again.
            If m_AcademicYearTerm_AcademicYearTermLK Is Nothing OrElse m_AcademicYearTerm_AcademicYearTermLK.ID <> AcademicYearTerm Then
                For Each lookupItem As LKAcademicYearTermViewModel In AcademicYearTermLK
                    If lookupItem.ID = AcademicYearTerm Then
                        m_AcademicYearTerm_AcademicYearTermLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_AcademicYearTerm_AcademicYearTermLK
        End Get
        Set(value As LKAcademicYearTermViewModel)
            ' Setting Nothing clears the cached entry and leaves AcademicYearTerm as it is.
            m_AcademicYearTerm_AcademicYearTermLK = value
            If m_AcademicYearTerm_AcademicYearTermLK IsNot Nothing AndAlso (AcademicYearTerm Is Nothing OrElse AcademicYearTerm <> m_AcademicYearTerm_AcademicYearTermLK.ID) Then
                AcademicYearTerm = m_AcademicYearTerm_AcademicYearTermLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property ActivityPlan_ActivityPlanLK As LKActivityPlanViewModel
        Get
            Return m_ActivityPlan_ActivityPlanLK
        End Get
        Set(value As LKActivityPlanViewModel)
            ' Setting Nothing clears the cached entry and leaves ActivityPlan as it is.
            m_ActivityPlan_ActivityPlanLK = value
            If m_ActivityPlan_ActivityPlanLK IsNot Nothing AndAlso (ActivityPlan Is Nothing OrElse ActivityPlan <> m_ActivityPlan_ActivityPlanLK.ID) Then
                ActivityPlan = m_ActivityPlan_ActivityPlanLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property HireID_HireLK As LKHireViewModel
        Get
            Return m_HireID_HireLK
        End Get
        Set(value As LKHireViewModel)
            ' Setting Nothing clears the cached entry and leaves HireID as it is.
            m_HireID_HireLK = value
            If m_HireID_HireLK IsNot Nothing AndAlso (HireID Is Nothing OrElse HireID <> m_HireID_HireLK.ID) Then
                HireID = m_HireID_HireLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property PurchaseID_PurchaseLK As LKPurchaseViewModel
        Get
            If Not PurchaseID.HasValue Then Return Nothing
            If PurchaseLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals PurchaseID; otherwise the list is searched again.
            If m_PurchaseID_PurchaseLK Is Nothing OrElse m_PurchaseID_PurchaseLK.ID <> PurchaseID Then
                For Each lookupItem As LKPurchaseViewModel In PurchaseLK
                    If lookupItem.ID = PurchaseID Then
                        m_PurchaseID_PurchaseLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_PurchaseID_PurchaseLK
        End Get
        Set(value As LKPurchaseViewModel)
            ' Setting Nothing clears the cached entry and leaves PurchaseID as it is.
            m_PurchaseID_PurchaseLK = value
            If m_PurchaseID_PurchaseLK IsNot Nothing AndAlso (PurchaseID Is Nothing OrElse PurchaseID <> m_PurchaseID_PurchaseLK.ID) Then
                PurchaseID = m_PurchaseID_PurchaseLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property SLA_SLALK As LKSLAViewModel
        Get
            If SLALK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals SLA; otherwise the list is searched again.
            If m_SLA_SLALK Is Nothing OrElse m_SLA_SLALK.ID <> SLA Then
                For Each lookupItem As LKSLAViewModel In SLALK
                    If lookupItem.ID = SLA Then
                        m_SLA_SLALK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_SLA_SLALK
        End Get
        Set(value As LKSLAViewModel)
            ' Setting Nothing clears the cached entry and leaves SLA as it is.
            m_SLA_SLALK = value
            If m_SLA_SLALK IsNot Nothing AndAlso SLA <> m_SLA_SLALK.ID Then
                SLA = m_SLA_SLALK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

End Class
