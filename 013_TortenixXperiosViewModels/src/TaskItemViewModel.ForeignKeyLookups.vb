' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class TaskItemViewModel

    Public Property AssignedToContactID_ContactLK As LKContactViewModel
        Get
            Return m_AssignedToContactID_ContactLK
        End Get
        Set(value As LKContactViewModel)
            ' Setting Nothing clears the cached entry and leaves AssignedToContactID as it is.
            m_AssignedToContactID_ContactLK = value
            If m_AssignedToContactID_ContactLK IsNot Nothing AndAlso (AssignedToContactID Is Nothing OrElse AssignedToContactID <> m_AssignedToContactID_ContactLK.ID) Then
                AssignedToContactID = m_AssignedToContactID_ContactLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property CompletedByContactID_ContactLK As LKContactViewModel
        Get
            Return m_CompletedByContactID_ContactLK
        End Get
        Set(value As LKContactViewModel)
            ' Setting Nothing clears the cached entry and leaves CompletedByContactID as it is.
            m_CompletedByContactID_ContactLK = value
            If m_CompletedByContactID_ContactLK IsNot Nothing AndAlso (CompletedByContactID Is Nothing OrElse CompletedByContactID <> m_CompletedByContactID_ContactLK.ID) Then
                CompletedByContactID = m_CompletedByContactID_ContactLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property RaisedByContactID_ContactLK As LKContactViewModel
        Get
            Return m_RaisedByContactID_ContactLK
        End Get
        Set(value As LKContactViewModel)
            ' Setting Nothing clears the cached entry and leaves RaisedByContactID as it is.
            m_RaisedByContactID_ContactLK = value
            If m_RaisedByContactID_ContactLK IsNot Nothing AndAlso RaisedByContactID <> m_RaisedByContactID_ContactLK.ID Then
                RaisedByContactID = m_RaisedByContactID_ContactLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property RelatesToContactID_ContactLK As LKContactViewModel
        Get
            Return m_RelatesToContactID_ContactLK
        End Get
        Set(value As LKContactViewModel)
            ' Setting Nothing clears the cached entry and leaves RelatesToContactID as it is.
            m_RelatesToContactID_ContactLK = value
            If m_RelatesToContactID_ContactLK IsNot Nothing AndAlso (RelatesToContactID Is Nothing OrElse RelatesToContactID <> m_RelatesToContactID_ContactLK.ID) Then
                RelatesToContactID = m_RelatesToContactID_ContactLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

End Class
