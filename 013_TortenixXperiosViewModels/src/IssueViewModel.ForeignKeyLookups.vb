' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class IssueViewModel

    Public Property AllocatedToContactID_ContactLK As LKContactViewModel
        Get
            Return m_AllocatedToContactID_ContactLK
        End Get
        Set(value As LKContactViewModel)
            ' Setting Nothing clears the cached entry and leaves AllocatedToContactID as it is.
            m_AllocatedToContactID_ContactLK = value
            If m_AllocatedToContactID_ContactLK IsNot Nothing AndAlso (AllocatedToContactID Is Nothing OrElse AllocatedToContactID <> m_AllocatedToContactID_ContactLK.ID) Then
                AllocatedToContactID = m_AllocatedToContactID_ContactLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property CustomerID_CustomerLK As LKCustomerViewModel
        Get
            Return m_CustomerID_CustomerLK
        End Get
        Set(value As LKCustomerViewModel)
            ' Setting Nothing clears the cached entry and leaves CustomerID as it is.
            m_CustomerID_CustomerLK = value
            If m_CustomerID_CustomerLK IsNot Nothing AndAlso (CustomerID Is Nothing OrElse CustomerID <> m_CustomerID_CustomerLK.ID) Then
                CustomerID = m_CustomerID_CustomerLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property IssueArea_IssueAreaLK As LKIssueAreaViewModel
        Get
            If IssueAreaLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals IssueArea; otherwise the list is searched again.
            If m_IssueArea_IssueAreaLK Is Nothing OrElse m_IssueArea_IssueAreaLK.ID <> IssueArea Then
                For Each lookupItem As LKIssueAreaViewModel In IssueAreaLK
                    If lookupItem.ID = IssueArea Then
                        m_IssueArea_IssueAreaLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_IssueArea_IssueAreaLK
        End Get
        Set(value As LKIssueAreaViewModel)
            ' Setting Nothing clears the cached entry and leaves IssueArea as it is.
            m_IssueArea_IssueAreaLK = value
            If m_IssueArea_IssueAreaLK IsNot Nothing AndAlso IssueArea <> m_IssueArea_IssueAreaLK.ID Then
                IssueArea = m_IssueArea_IssueAreaLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property IssueClassification_IssueClassificationLK As LKIssueClassificationViewModel
        Get
            If Not IssueClassification.HasValue Then Return Nothing
            If IssueClassificationLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals IssueClassification; otherwise the list is searched again.
            If m_IssueClassification_IssueClassificationLK Is Nothing OrElse m_IssueClassification_IssueClassificationLK.ID <> IssueClassification Then
                For Each lookupItem As LKIssueClassificationViewModel In IssueClassificationLK
                    If lookupItem.ID = IssueClassification Then
                        m_IssueClassification_IssueClassificationLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_IssueClassification_IssueClassificationLK
        End Get
        Set(value As LKIssueClassificationViewModel)
            ' Setting Nothing clears the cached entry and leaves IssueClassification as it is.
            m_IssueClassification_IssueClassificationLK = value
            If m_IssueClassification_IssueClassificationLK IsNot Nothing AndAlso (IssueClassification Is Nothing OrElse IssueClassification <> m_IssueClassification_IssueClassificationLK.ID) Then
                IssueClassification = m_IssueClassification_IssueClassificationLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property IssueSeverity_IssueSeverityLK As LKIssueSeverityViewModel
        Get
            If IssueSeverityLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals IssueSeverity; otherwise the list is searched again.
            If m_IssueSeverity_IssueSeverityLK Is Nothing OrElse m_IssueSeverity_IssueSeverityLK.ID <> IssueSeverity Then
                For Each lookupItem As LKIssueSeverityViewModel In IssueSeverityLK
                    If lookupItem.ID = IssueSeverity Then
                        m_IssueSeverity_IssueSeverityLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_IssueSeverity_IssueSeverityLK
        End Get
        Set(value As LKIssueSeverityViewModel)
            ' Setting Nothing clears the cached entry and leaves IssueSeverity as it is.
            m_IssueSeverity_IssueSeverityLK = value
            If m_IssueSeverity_IssueSeverityLK IsNot Nothing AndAlso IssueSeverity <> m_IssueSeverity_IssueSeverityLK.ID Then
                IssueSeverity = m_IssueSeverity_IssueSeverityLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property IssueTeam_IssueTeamLK As LKIssueTeamViewModel
        Get
            If Not IssueTeam.HasValue Then Return Nothing
            If IssueTeamLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals IssueTeam; otherwise the list is searched again.
            If m_IssueTeam_IssueTeamLK Is Nothing OrElse m_IssueTeam_IssueTeamLK.ID <> IssueTeam Then
                For Each lookupItem As LKIssueTeamViewModel In IssueTeamLK
                    If lookupItem.ID = IssueTeam Then
                        m_IssueTeam_IssueTeamLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_IssueTeam_IssueTeamLK
        End Get
        Set(value As LKIssueTeamViewModel)
            ' Setting Nothing clears the cached entry and leaves IssueTeam as it is.
            m_IssueTeam_IssueTeamLK = value
            If m_IssueTeam_IssueTeamLK IsNot Nothing AndAlso (IssueTeam Is Nothing OrElse IssueTeam <> m_IssueTeam_IssueTeamLK.ID) Then
                IssueTeam = m_IssueTeam_IssueTeamLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property AllocatedToContactID_DisplayName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DisplayName)"
            End If

            Return AllocatedToContactID_ContactLK?.DisplayName
        End Get
    End Property

    Public ReadOnly Property IssueArea_DisplayName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DisplayName)"
            End If

            Return IssueArea_IssueAreaLK?.DisplayName
        End Get
    End Property

    Public ReadOnly Property IssueClassification_DisplayName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DisplayName)"
            End If

            Return IssueClassification_IssueClassificationLK?.DisplayName
        End Get
    End Property

    Public ReadOnly Property IssueSeverity_DisplayName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DisplayName)"
            End If

            Return IssueSeverity_IssueSeverityLK?.DisplayName
        End Get
    End Property

    Public ReadOnly Property IssueTeam_DisplayName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DisplayName)"
            End If

            Return IssueTeam_IssueTeamLK?.DisplayName
        End Get
    End Property

End Class
