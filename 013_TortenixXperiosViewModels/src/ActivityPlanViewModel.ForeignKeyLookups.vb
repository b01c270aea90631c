' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class ActivityPlanViewModel

    Public Property Activity_ActivityLK As LKActivityViewModel
        Get
            If ActivityLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals Activity; otherwise the list is searched again.
            If m_Activity_ActivityLK Is Nothing OrElse m_Activity_ActivityLK.ID <> Activity Then
                For Each lookupItem As LKActivityViewModel In ActivityLK
                    If lookupItem.ID = Activity Then
                        m_Activity_ActivityLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_Activity_ActivityLK
        End Get
        Set(value As LKActivityViewModel)
            ' Setting Nothing clears the cached entry and leaves Activity as it is.
            m_Activity_ActivityLK = value
            If m_Activity_ActivityLK IsNot Nothing AndAlso Activity <> m_Activity_ActivityLK.ID Then
                Activity = m_Activity_ActivityLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property Audition_AuditionLK As LKAuditionViewModel
        Get
            If Not Audition.HasValue Then Return Nothing
            If AuditionLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals Audition; otherwise the list is searched again.
            If m_Audition_AuditionLK Is Nothing OrElse m_Audition_AuditionLK.ID <> Audition Then
                For Each lookupItem As LKAuditionViewModel In AuditionLK
                    If lookupItem.ID = Audition Then
                        m_Audition_AuditionLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_Audition_AuditionLK
        End Get
        Set(value As LKAuditionViewModel)
            ' Setting Nothing clears the cached entry and leaves Audition as it is.
            m_Audition_AuditionLK = value
            If m_Audition_AuditionLK IsNot Nothing AndAlso (Audition Is Nothing OrElse Audition <> m_Audition_AuditionLK.ID) Then
                Audition = m_Audition_AuditionLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property CentreID_CentreLK As LKCentreViewModel
        Get
            If Not CentreID.HasValue Then Return Nothing
            If CentreLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals CentreID; otherwise the list is searched again.
            If m_CentreID_CentreLK Is Nothing OrElse m_CentreID_CentreLK.ID <> CentreID Then
                For Each lookupItem As LKCentreViewModel In CentreLK
                    If lookupItem.ID = CentreID Then
                        m_CentreID_CentreLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_CentreID_CentreLK
        End Get
        Set(value As LKCentreViewModel)
            ' Setting Nothing clears the cached entry and leaves CentreID as it is.
            m_CentreID_CentreLK = value
            If m_CentreID_CentreLK IsNot Nothing AndAlso (CentreID Is Nothing OrElse CentreID <> m_CentreID_CentreLK.ID) Then
                CentreID = m_CentreID_CentreLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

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

    Public Property EventID_EventLK As LKEventViewModel
        Get
            If Not EventID.HasValue Then Return Nothing
            If EventLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals EventID; otherwise the list is searched again.
            If m_EventID_EventLK Is Nothing OrElse m_EventID_EventLK.ID <> EventID Then
                For Each lookupItem As LKEventViewModel In EventLK
                    If lookupItem.ID = EventID Then
                        m_EventID_EventLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_EventID_EventLK
        End Get
        Set(value As LKEventViewModel)
            ' Setting Nothing clears the cached entry and leaves EventID as it is.
            m_EventID_EventLK = value
            If m_EventID_EventLK IsNot Nothing AndAlso (EventID Is Nothing OrElse EventID <> m_EventID_EventLK.ID) Then
                EventID = m_EventID_EventLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property ExamSession_ExamSessionLK As LKExamSessionViewModel
        Get
            If Not ExamSession.HasValue Then Return Nothing
            If ExamSessionLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals ExamSession; otherwise the list is searched again.
            If m_ExamSession_ExamSessionLK Is Nothing OrElse m_ExamSession_ExamSessionLK.ID <> ExamSession Then
                For Each lookupItem As LKExamSessionViewModel In ExamSessionLK
                    If lookupItem.ID = ExamSession Then
                        m_ExamSession_ExamSessionLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_ExamSession_ExamSessionLK
        End Get
        Set(value As LKExamSessionViewModel)
            ' Setting Nothing clears the cached entry and leaves ExamSession as it is.
            m_ExamSession_ExamSessionLK = value
            If m_ExamSession_ExamSessionLK IsNot Nothing AndAlso (ExamSession Is Nothing OrElse ExamSession <> m_ExamSession_ExamSessionLK.ID) Then
                ExamSession = m_ExamSession_ExamSessionLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property GroupID_GroupLK As LKGroupViewModel
        Get
            If Not GroupID.HasValue Then Return Nothing
            If GroupLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals GroupID; otherwise the list is searched again.
            If m_GroupID_GroupLK Is Nothing OrElse m_GroupID_GroupLK.ID <> GroupID Then
                For Each lookupItem As LKGroupViewModel In GroupLK
                    If lookupItem.ID = GroupID Then
                        m_GroupID_GroupLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_GroupID_GroupLK
        End Get
        Set(value As LKGroupViewModel)
            ' Setting Nothing clears the cached entry and leaves GroupID as it is.
            m_GroupID_GroupLK = value
            If m_GroupID_GroupLK IsNot Nothing AndAlso (GroupID Is Nothing OrElse GroupID <> m_GroupID_GroupLK.ID) Then
                GroupID = m_GroupID_GroupLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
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
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property SchoolID_SchoolLK As LKSchoolViewModel
        Get
            Return m_SchoolID_SchoolLK
        End Get
        Set(value As LKSchoolViewModel)
            ' Setting Nothing clears the cached entry and leaves SchoolID as it is.
            m_SchoolID_SchoolLK = value
            If m_SchoolID_SchoolLK IsNot Nothing AndAlso (SchoolID Is Nothing OrElse SchoolID <> m_SchoolID_SchoolLK.ID) Then
                SchoolID = m_SchoolID_SchoolLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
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
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property VATCode_VATCodeLK As LKVATCodeViewModel
        Get
            If Not VATCode.HasValue Then Return Nothing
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
            If m_VATCode_VATCodeLK IsNot Nothing AndAlso (VATCode Is Nothing OrElse VATCode <> m_VATCode_VATCodeLK.ID) Then
                VATCode = m_VATCode_VATCodeLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property VenueID_ContactLK As LKContactViewModel
        Get
            Return m_VenueID_ContactLK
        End Get
        Set(value As LKContactViewModel)
            ' Setting Nothing clears the cached entry and leaves VenueID as it is.
            m_VenueID_ContactLK = value
            If m_VenueID_ContactLK IsNot Nothing AndAlso (VenueID Is Nothing OrElse VenueID <> m_VenueID_ContactLK.ID) Then
                VenueID = m_VenueID_ContactLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

End Class
